Partial Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsm_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents DRANZ_PANEL As System.Windows.Forms.Panel
    Friend WithEvents GB_EIN As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents DRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents H_BIE As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents A_PROJEKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents tsm_ANZART As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TLANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EKTANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ZUFAK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ZG_O As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ZG_A As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ZG_S As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ZG_P As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGridDocumentExporter As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EP_NULL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PANEL_VOR As System.Windows.Forms.Panel
    Friend WithEvents GB_VOR As System.Windows.Forms.GroupBox
    Friend WithEvents POS_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST4_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST5_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents POS_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
