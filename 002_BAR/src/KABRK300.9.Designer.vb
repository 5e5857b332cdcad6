Imports System.Resources

Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents EP As ErrorProvider
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents MenuStrip2 As MenuStrip
    Friend WithEvents tsm_ANZEIGE As ToolStripMenuItem
    Friend WithEvents tsm_OPTIONEN As ToolStripMenuItem
    Friend WithEvents ts_PGM As ToolStrip
    Friend WithEvents tsb_CALC As ToolStripButton
    Friend WithEvents tsbHardCopy As ToolStripButton
    Friend WithEvents F12 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsm_TT As ToolStripMenuItem
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents tsm_HILFE As ToolStripMenuItem
    Friend WithEvents tsm_INFO As ToolStripMenuItem
    Friend WithEvents tsm_SA As ToolStripMenuItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents SPLITTER_HOR As SplitContainer
    Friend WithEvents SPLITTER_OVT As SplitContainer
    Friend WithEvents SPLITTER_UVT As SplitContainer
    Friend WithEvents GB_ART As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents LB_Typ As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_BKR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_Belegkreis As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_TYP As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents RKANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_Excel As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents B_SUCH As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_ALLES As ToolStripMenuItem
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F6 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents FIANZ As CYLARIA.ENTW.iBS.iBSuGrid
End Class
