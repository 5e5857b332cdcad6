Partial Class ASKMESS
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsmi_E_06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_E_07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_E_08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_E_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_E_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssb_OPT As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_CENTER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_MAUTO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_FV As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_LINKS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscb_TFARBE As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscb_HFARBE As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LB_PASSWORT As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PASSWORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LEI As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents DD_UST As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_P1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_P2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_GUT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents DD_ART As CYLARIA.ENTW.iBS.iBSuCombo
End Class
