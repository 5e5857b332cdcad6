Imports CYLARIA.ENTW.iBS
Imports System.Windows.Forms
Partial Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents cmnAnzeige As ContextMenuStrip
    Friend WithEvents tsmiLoeschen As ToolStripMenuItem
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents cnm218 As ContextMenuStrip
    Friend WithEvents cnm218_Rechner As ToolStripMenuItem
    Friend WithEvents cnm218_Editor As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents cnm_CUT As ToolStripMenuItem
    Friend WithEvents cnm_COPY As ToolStripMenuItem
    Friend WithEvents cnm_PASTE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents tsmFernwartung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFunktion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_CALC As ToolStripButton
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents Panel1 As Panel
    Friend WithEvents SPLITTER_VER As SplitContainer
    Friend WithEvents MWANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents GB_ZHL As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents USTNR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ZBANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ZB As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_KAT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents BAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents BANR3 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents BANR2 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents BANR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_P14 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_P13 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_AULO As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
