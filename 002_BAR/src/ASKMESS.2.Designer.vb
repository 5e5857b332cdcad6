Partial Class ASKMESS
    Inherits System.Windows.Forms.Form

    Friend WithEvents ASKMESS_TEXT As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DATUM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents LB_Datum As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_RNR As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents RNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_BKR As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_BKR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents F1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents F2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents F3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents F4 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents F5 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents F6 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ts_PGM As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator101 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_HardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator102 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator100 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssb_FONT As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsmi_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmi_08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FETT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ANIMIERT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SPLITTER_HOR As System.Windows.Forms.SplitContainer
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents ASKMESS_EIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tssb_I As ToolStripSplitButton
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents tsmi_I_00 As ToolStripMenuItem
    Friend WithEvents tsmi_I_01 As ToolStripMenuItem
    Friend WithEvents tsmi_I_02 As ToolStripMenuItem
End Class
