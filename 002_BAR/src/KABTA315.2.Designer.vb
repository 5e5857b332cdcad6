Partial Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Windows Form Designer generated code "
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SPLITTER_HOR As System.Windows.Forms.SplitContainer
    Friend WithEvents KURZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LANG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MEEIN As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGridDocumentExporter As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
    Friend WithEvents RTB_LANG As System.Windows.Forms.RichTextBox
    Friend WithEvents LL_RTFTexte As combit.Reporting.ListLabel
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SPLITTER_HOO As System.Windows.Forms.SplitContainer
    Friend WithEvents BLANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents BLATT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents BLATT_T01 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents SPLITTER_HO1 As System.Windows.Forms.SplitContainer

#End Region
End Class
