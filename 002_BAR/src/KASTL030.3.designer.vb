Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents H_NUMMER As vs.entw.iBS.iBSuTextEditor
    Friend WithEvents KATALOG_Label As vs.entw.iBS.iBSLabel
    Friend WithEvents DD_KAT As vs.entw.iBS.iBSuCombo
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents F11 As vs.entw.iBS.iBSButton
    Friend WithEvents DRANZ As vs.entw.iBS.iBSuGrid
    Friend WithEvents H_ME As vs.entw.iBS.iBSuCombo
    Friend WithEvents A_RAL As vs.entw.iBS.iBSLabel
    Friend WithEvents A_RAF As vs.entw.iBS.iBSLabel
    Friend WithEvents RAL As vs.entw.iBS.iBSuTextEditor
    Friend WithEvents RAF As vs.entw.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As vs.entw.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As vs.entw.iBS.iBSLabel
    Friend WithEvents EKANZ As vs.entw.iBS.iBSuGrid
    Friend WithEvents ProgrammeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KASKA010 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASMA020 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASGE022 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASLO024 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscb_KAT As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents IBSLabel6 As vs.entw.iBS.iBSLabel
    Friend WithEvents DD_GRUPPE As vs.entw.iBS.iBSuCombo
    Friend WithEvents CB_MA As vs.entw.iBS.iBSCheckBox
    Friend WithEvents CB_GE As vs.entw.iBS.iBSCheckBox
    Friend WithEvents CB_LO As vs.entw.iBS.iBSCheckBox
    Friend WithEvents MAANZ As vs.entw.iBS.iBSuGrid
    Friend WithEvents tsm_KASSM025 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SPLITTER_LIH As System.Windows.Forms.SplitContainer
    Friend WithEvents tsm_KASSA012 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_UM As vs.entw.iBS.iBSButton

End Class
