Imports CYLARIA.ENTW

Partial Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents toolstripPGM As ToolStrip
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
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
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents F8 As iBS.iBSButton
    Friend WithEvents F7 As iBS.iBSButton
    Friend WithEvents tsm_NORM As ToolStripMenuItem
    Friend WithEvents tsb_CALC As ToolStripButton
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents F5 As iBS.iBSButton
    Friend WithEvents F6 As iBS.iBSButton
    Friend WithEvents F2 As iBS.iBSButton
    Friend WithEvents F3 As iBS.iBSButton
    Friend WithEvents F12 As iBS.iBSButton
    Friend WithEvents SPLITTER_VLI As SplitContainer
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PRANZ As iBS.iBSuGrid
    Friend WithEvents SPLITTER_HRE As SplitContainer
    Friend WithEvents SPLITTER_VR1 As SplitContainer
    Friend WithEvents GB_Q As iBS.iBSuGroupBox
    Friend WithEvents GB_Z As iBS.iBSuGroupBox
    Friend WithEvents SPLITTER_VR2 As SplitContainer
    Friend WithEvents LANG_Q As iBS.iBSuTextEditor
    Friend WithEvents LANG_Z As iBS.iBSuTextEditor
    Friend WithEvents ANZ_Q As iBS.iBSuTextEditor
    Friend WithEvents Q_PROJEKT As iBS.iBSuTextEditor
    Friend WithEvents Z_PROJEKT As iBS.iBSuTextEditor
    Friend WithEvents GB_PROJEKT As iBS.iBSuGroupBox
    Friend WithEvents B_SUCH As iBS.iBSButton
    Friend WithEvents SUEIN As iBS.iBSuComboEditor
    Friend WithEvents F4 As iBS.iBSButton
End Class
