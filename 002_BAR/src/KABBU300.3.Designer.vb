Partial Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents BA_SRP As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BA_TSP As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BA_SK As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BA_SKG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BA_ARS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BA_SRS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BA_TSS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BELEGKREIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BELEGKREIS_AR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BELEGKREIS_TS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BELEGKREIS_SR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents PRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_EXART As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART_PDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGridDocumentExporter As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
    Friend WithEvents CB_BUTE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents BA_SK_GEM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BA_SKG_GEM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KTR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
End Class
