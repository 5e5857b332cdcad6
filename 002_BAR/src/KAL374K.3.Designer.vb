Imports CYLARIA.ENTW.iBS

Partial Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ST5_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OZ_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuGroupBox7 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox8 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox5 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox6 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox4 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IND_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IND_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_KAL113 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_IST_SFA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_IST_MAS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_SOLL_VA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_SOLL_LV As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Ist As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Soll As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents KAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BPA1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DNAME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_DNAME As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents CB_UKA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents KA12 As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
