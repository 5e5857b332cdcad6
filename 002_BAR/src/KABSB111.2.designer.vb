Partial Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents cmnAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents cnm218 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cnm218_Rechner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm218_Editor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cnm_CUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm_COPY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm_PASTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFernwartung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFunktion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents ABANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents KUBEZ1_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NL_BEZ01 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NL_BEZ10 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NL_BEZ09 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NL_BEZ08 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NL_BEZ07 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NL_BEZ06 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NL_BEZ05 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NL_BEZ04 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NL_BEZ03 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NL_BEZ02 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AA_01 As CYLARIA.ENTW.iBS.iBSuNumericEditor
End Class
