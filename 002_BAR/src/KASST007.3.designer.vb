Partial Class KASST007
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
    Friend WithEvents ANZ_PR As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_K As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_A As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_O As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_S As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_G As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_J As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_E As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_ARCHIV As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_LOESCHEN As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KOMMENTAR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
End Class
