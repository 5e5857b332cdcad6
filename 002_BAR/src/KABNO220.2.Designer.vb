Partial Class KABNO220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents cmnAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider

    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsmFunktion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents GB_PROJEKT As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents A_PROJEKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_LEI As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_FAK As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_ALL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_EKT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EP_ZIEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EP_00 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_EP_ZIEL As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
End Class
