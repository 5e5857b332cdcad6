Partial Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents H_BLATT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsb_LOESCHEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_380 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BLANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MTEXTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tst_Aufmassblatt As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LB_Aufmassblatt As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TEXT_02 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_03 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_04 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_05 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_06 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_08 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TEXT_07 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_AKTIV As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_DATUM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel54 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tst_Blatt As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents tsm_PROGRAMME As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As ToolStripSeparator
    Friend WithEvents tsm_KABKT111 As ToolStripMenuItem
End Class
