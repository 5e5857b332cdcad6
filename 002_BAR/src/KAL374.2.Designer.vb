Partial Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents EP As ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents DD_DV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_EXL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_VOR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_DRD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_PDF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_BA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents tsm_Meldung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents H_KML As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_NML As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_LON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_SOZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
End Class
