Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents cmnAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraGridDocumentExporter As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
    Friend WithEvents LL_RTFTexte As combit.Reporting.ListLabel
    Friend WithEvents SPLITTER_VLI As System.Windows.Forms.SplitContainer
    Friend WithEvents SPLITTER_HL2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SPLITTER_HL3 As System.Windows.Forms.SplitContainer
    Friend WithEvents KURZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LANG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents RTF_TEXT As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents H_POS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_IND As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST5 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_LV As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_EP_ZIEL As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents EP_ZIEL As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LV_MENGE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents H_ME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents NOTIZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents SPLITTER_VRE As System.Windows.Forms.SplitContainer
    Friend WithEvents SPLITTER_HMI As System.Windows.Forms.SplitContainer
    Friend WithEvents GB_PROJEKT As CYLARIA.ENTW.iBS.iBSuGroupBox
End Class
