Partial Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_SOLL_VA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_SOLL_LV As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Ist As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Soll As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_NUR_VOB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents MEME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MIME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_MIT_NA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_NUR_SB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_MIT_KA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_IST As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_SOL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_MIT_PE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_AUF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator76 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_OZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_CENTER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DRUVOR_KOM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_XPS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents DRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents CB_EXL_ZWI As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_NURSU As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
