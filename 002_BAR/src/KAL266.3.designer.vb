Partial Class KAL266

    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents H_GE As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents H_MA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents H_DATUM As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents H_LO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents DD_DIFF As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents CB_EXL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_NU4 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents B_KABSA113 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BA_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Drucker As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_SCHUETTELN As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_CENTER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_KAX266 As CYLARIA.ENTW.iBS.iBSCheckBox

    Friend WithEvents tsm_KA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss_KA As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstb_BR As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
End Class
