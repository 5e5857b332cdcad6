Partial Class FIBANKEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugAnzeige As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneBANKNR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents btnNeu As System.Windows.Forms.Button
    Friend WithEvents uneSACH_KTO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneBLZ As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSWIFT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uneVERRECHKTO_UEB As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneVERRECHKTO_FW As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneVERRECHKTO_LAST As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneVERRECHKTO_SCH As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBEZ1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteSTRASSE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteIBAN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBANKKTO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
End Class
