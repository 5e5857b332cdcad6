Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents RD_TEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_FONT As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents SPLITTER_URE As SplitContainer
    Friend WithEvents tsm_100 As ToolStripMenuItem
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents R_STATUS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_NAV As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_TEXT As ToolStripMenuItem
    Friend WithEvents tsm_ZEIN As ToolStripMenuItem
    Friend WithEvents ZEANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents KZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents tsm_STANDARD As ToolStripMenuItem
    Friend WithEvents UDT_BDA As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents tsm_EXPORT As ToolStripMenuItem
    Friend WithEvents RDATUM As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents LB_Datum As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraGridDocumentExporter As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
    Friend WithEvents tsm_EXCEL As ToolStripMenuItem
    Friend WithEvents tsm_EXART As ToolStripMenuItem
    Friend WithEvents tsm_EXART_EXCEL As ToolStripMenuItem
    Friend WithEvents tsm_EXART_PDF As ToolStripMenuItem
    Friend WithEvents tsm_SW As ToolStripMenuItem
    Friend WithEvents tsm_GRAD As ToolStripMenuItem
    Friend WithEvents tsm_08 As ToolStripMenuItem
    Friend WithEvents tsm_09 As ToolStripMenuItem
    Friend WithEvents tsm_10 As ToolStripMenuItem
    Friend WithEvents tsm_11 As ToolStripMenuItem
    Friend WithEvents tsm_12 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents tsm_QUER As ToolStripMenuItem
    Friend WithEvents tsb_HOTI As ToolStripButton
End Class
