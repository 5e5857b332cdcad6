Partial Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents DD_SUNA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents SUNA_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents F12 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGridDocumentExporter As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
    Friend WithEvents tsm_EXART As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART_PDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_GRAD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_SUCH1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsm_F As ToolStripMenuItem
    Friend WithEvents tsm_N As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator58 As ToolStripSeparator
    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton
End Class
