Partial Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents LB_Druckvorlagen As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents B_DRUVOR As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents DRUVOR_KOM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_DV As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_PGM As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents CB_PROFO As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ZBA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSuGroupBox3 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_DATUM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_UZEI As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_TYP As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_BKR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents RKANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_MONAT As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents B_NEU As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents B_SUCH As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents TEXT_NEU As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_RENEU As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents TEXT_NEU_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_BA As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
