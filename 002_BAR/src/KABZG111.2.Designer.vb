Imports CYLARIA.ENTW

Partial Class KABZG111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents toolstripPGM As ToolStrip
    Friend WithEvents tsbHardCopy As ToolStripButton
    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents cmnAnzeige As ContextMenuStrip
    Friend WithEvents tsmiLoeschen As ToolStripMenuItem
    Friend WithEvents EP As ErrorProvider
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents START_GE As iBS.iBSButton
    Friend WithEvents cnm218 As ContextMenuStrip
    Friend WithEvents cnm218_Rechner As ToolStripMenuItem
    Friend WithEvents cnm218_Editor As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents cnm_CUT As ToolStripMenuItem
    Friend WithEvents cnm_COPY As ToolStripMenuItem
    Friend WithEvents cnm_PASTE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents tsmFernwartung As ToolStripMenuItem
    Friend WithEvents tsm_FUNKTIONEN As ToolStripMenuItem
    Friend WithEvents F7 As iBS.iBSButton
    Friend WithEvents tsm_NORM As ToolStripMenuItem
    Friend WithEvents tsb_CALC As ToolStripButton
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents B_Excel As iBS.iBSButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents tsb_NEU As ToolStripButton
    Friend WithEvents ZFANZ As iBS.iBSuGrid
    Friend WithEvents DD_ZG As iBS.iBSuCombo
    Friend WithEvents IBSLabel54 As iBS.iBSLabel
    Friend WithEvents F8 As iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As ToolStripMenuItem
    Friend WithEvents tsm_TT As ToolStripMenuItem
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents tsm_HILFE As ToolStripMenuItem
    Friend WithEvents tsm_INFO As ToolStripMenuItem
    Friend WithEvents UltraGridDocumentExporter As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
    Friend WithEvents tsm_EXART As ToolStripMenuItem
    Friend WithEvents tsm_EXART_EXCEL As ToolStripMenuItem
    Friend WithEvents tsm_EXART_PDF As ToolStripMenuItem
    Friend WithEvents tsm_EXCEL As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsm_SW As ToolStripMenuItem
    Friend WithEvents tsm_GRAD As ToolStripMenuItem
    Friend WithEvents tsm_08 As ToolStripMenuItem
    Friend WithEvents tsm_09 As ToolStripMenuItem
    Friend WithEvents tsm_10 As ToolStripMenuItem
    Friend WithEvents tsm_11 As ToolStripMenuItem
    Friend WithEvents tsm_12 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsm_QUER As ToolStripMenuItem
    Friend WithEvents tsm_BGK As ToolStripMenuItem
End Class
