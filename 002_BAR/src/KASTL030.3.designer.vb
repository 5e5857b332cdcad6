Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents H_NUMMER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KATALOG_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KAT As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents DRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents H_ME As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents A_RAL As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents A_RAF As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents RAL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents RAF As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents EKANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ProgrammeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KASKA010 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASMA020 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASGE022 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASLO024 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscb_KAT As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_GRUPPE As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents CB_MA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_GE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_LO As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents MAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_KASSM025 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SPLITTER_LIH As System.Windows.Forms.SplitContainer
    Friend WithEvents tsm_KASSA012 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_UM As CYLARIA.ENTW.iBS.iBSButton

End Class
