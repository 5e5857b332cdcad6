Partial Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents NL_FAN08 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_FRE08 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents MW08 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_ZWI08 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_PRO08 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents NL_FAN09 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_FRE09 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents MW09 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_ZWI09 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_PRO09 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents NL_FAN10 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_FRE10 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents MW10 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_ZWI10 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NL_PRO10 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As ToolStripMenuItem
    Friend WithEvents tsm_TT As ToolStripMenuItem
    Friend WithEvents tsm_HILFE As ToolStripMenuItem
    Friend WithEvents tsm_INFO As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NL_AB02 As CYLARIA.ENTW.iBS.iBSuNumericEditor
End Class
