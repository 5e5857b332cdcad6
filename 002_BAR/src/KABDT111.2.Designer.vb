Partial Class KABDT111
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
    Friend WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PB_OZ As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents DTANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_GAEB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GB_83 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents CB_VB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_LT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_EPF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_EPZ As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents H_LANG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents tsm_PAEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RTF_BOX As System.Windows.Forms.RichTextBox
    Friend WithEvents CB_LT_FO As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents META_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_META_2 As CYLARIA.ENTW.iBS.iBSCheckBox

End Class
