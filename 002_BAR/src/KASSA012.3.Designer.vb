Partial Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents H_NUMMER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsb_LOESCHEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents B_SUCH As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_380 As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_FONT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents DD_TAB As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_GER_BETR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents DD_GER_LOHN As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_RART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KA_LOHN As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KA_BST As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KA_AFA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KA_ZINS As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_KA_STEUER As CYLARIA.ENTW.iBS.iBSuCombo
End Class
