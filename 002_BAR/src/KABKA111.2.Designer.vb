Partial Class KABKA111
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
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents KAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents GB_KA_NR As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ZUGRU As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel54 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NUMMER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GB_ALG As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KBEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F6 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents FELD_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents FELD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_ME As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents CB_MIT_FAK As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
