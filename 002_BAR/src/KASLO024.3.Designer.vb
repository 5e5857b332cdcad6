Partial Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents H_NUMMER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsb_LOESCHEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents DD_KAT As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_380 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SAKO_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents STD As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents H_ME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_KA As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents KA As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents WGANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_WG As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents WG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_KW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscb_KAT As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LB_KATALOG As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ProgrammeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASKA010 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASSM025 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASGW006 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents XXANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_F As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_N As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_X As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
End Class
