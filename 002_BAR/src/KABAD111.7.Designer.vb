Partial Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents LB_Zusatztext_1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Zusatztext_2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Zusatztext_3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tst_Zusatztext_2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tst_Zusatztext_3 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents LB_Zusatztext_5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AD_TEXT5 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Zusatztext_4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AD_TEXT4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tst_Zusatztext_4 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tst_Zusatztext_5 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents GEW_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FIANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents KSANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents FSANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ZB_SR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents USTNR_SR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LKZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KZI As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel18 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_KDNR As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_PROGRAMME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator139 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FISteuerschluessel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FIZahlungsbed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BRIEFBOGEN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
End Class
