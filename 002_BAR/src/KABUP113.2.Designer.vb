Partial Class KABUP113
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
    Friend WithEvents tsm_Funktion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsb_Umschalten As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GB_PROJEKT As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ANZ_OZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents A_PROJEKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_OZ As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents LB_OZ_ALT As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents POS_ALT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IND_ALT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_ALT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_ALT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_ALT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST4_ALT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST5_ALT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_OZ_NEU As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents POS_NEU As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IND_NEU As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_NEU As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_NEU As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_NEU As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
