Partial Class KABSP111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents B_SUCH As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents BIANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_Excel As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UDT_BDA As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_SORT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_SORT_BIE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_SORT_ASU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tst_INI As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents CB_SUB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PANEL_DRUCK As System.Windows.Forms.Panel
    Friend WithEvents GB_DRUCK As System.Windows.Forms.GroupBox
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents DRUCK_OK As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents DRUCK_AB As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents CB_PDF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_DRD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_VOR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_BA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents DRUVOR_KOM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Druckvorlagen As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents tsb_DRUCK As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents DD_DV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
End Class
