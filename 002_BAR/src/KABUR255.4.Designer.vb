Imports CYLARIA.ENTW

Partial Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_DRUAUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_DAT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KOM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_EKT As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_KA As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZFANZ As iBS.iBSuGrid
    Friend WithEvents tsb_ZUF As System.Windows.Forms.ToolStripButton
    Friend WithEvents KAANZ As iBS.iBSuGrid
    Friend WithEvents tsb_KAL As System.Windows.Forms.ToolStripButton
    Friend WithEvents SPLITTER_HOR As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FIKTIV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TLANZ_OSNR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EKTANZ_OTLNR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EKTANZ_OEKNR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FORMEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SB_NRBIS As System.Windows.Forms.NumericUpDown
    Friend WithEvents SB_NRVON As System.Windows.Forms.NumericUpDown
    Friend WithEvents IBSLabel4 As iBS.iBSLabel
    Friend WithEvents IBSLabel7 As iBS.iBSLabel
    Friend WithEvents DD_DRU As ComboBox
    Friend WithEvents LB_Druckvorlagen As iBS.iBSLabel
    Friend WithEvents CB_BA As iBS.iBSCheckBox
    Friend WithEvents CB_VOR As iBS.iBSCheckBox
    Friend WithEvents CB_DRD As iBS.iBSCheckBox
    Friend WithEvents CB_PDF As iBS.iBSCheckBox
    Friend WithEvents DRUVOR_KOM As iBS.iBSuTextEditor
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents F7 As Button
    Friend WithEvents F11 As Button
    Friend WithEvents F8 As Button
    Friend WithEvents CB_PROSUM As iBS.iBSCheckBox
    Friend WithEvents GroupBox1 As GroupBox
End Class
