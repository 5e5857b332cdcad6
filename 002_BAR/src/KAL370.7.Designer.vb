Partial Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_EINBLA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_1OZ As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents FILTER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_ZUWACHS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSuGroupBox5 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox6 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents CB_VORTRAG As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ADR_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ADR_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuGroupBox4 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents tst_KOM2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tst_KOM3 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents LB_KOM3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_DRUADR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_DRUFOR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DRANZ_PANEL As System.Windows.Forms.Panel
    Friend WithEvents DRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsm_DRUBLA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_TB As System.Windows.Forms.RichTextBox
    Friend WithEvents B_TB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents TXANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_TB_LOE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_PROGRAMME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASTX009 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BAUHERR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_ZUSA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_VT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tst_SLEEP As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents B_EM As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Drucker As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KTR As CYLARIA.ENTW.iBS.iBSuCombo

End Class
