Partial Class KAL285
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Friend WithEvents CB_MIT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_ZUS As CYLARIA.ENTW.iBS.iBSCheckBox


    Friend WithEvents CB_EP_EP As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_EP_MA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_EP_LO As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssb_MH As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MH_LV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_MH_VA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_EP0 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_EP_OH As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents DD_KA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_GWANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_CENTER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_KAX285 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_ZFAK As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_AGK As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_WUG As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
