Partial Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_STAMM As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_STAMM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents PANEL_DRUCK As System.Windows.Forms.Panel
    Friend WithEvents GB_DRUCK As System.Windows.Forms.GroupBox
    Friend WithEvents CB_BA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_VOR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents DRUVOR_KOM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_DRD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_PDF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Druckvorlagen As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents tsb_DRUCK As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DRUCK_AB As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents DRUCK_OK As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents CB_ZUS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_OPR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents DD_DV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents tsm_EKTAKT As ToolStripMenuItem
End Class
