Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_KABUB220 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsm_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KABML220 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DRANZ_PANEL As Panel
    Friend WithEvents DRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGridWordWriter As Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents tsm_KABPU220 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KABPF220 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KABNO220 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_SA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_PR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_MAANZ As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KABUR255 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OZ_LVM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_FONT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents EKTTL As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents TLEKT As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents Panel_EKT As System.Windows.Forms.Panel
    Friend WithEvents SPLITTER_EKT As System.Windows.Forms.SplitContainer
    Friend WithEvents RTF_LANG As System.Windows.Forms.RichTextBox
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_DRUCKEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KAL250 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KAL255 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_KAL250 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
End Class
