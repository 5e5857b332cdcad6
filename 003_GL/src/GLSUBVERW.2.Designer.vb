Partial Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents statusstripBottom As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslHinweis As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ugAdressen As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents tsmiMaske As ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As ToolStripMenuItem
    Friend WithEvents tsmiFZ As ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents utcpSHared As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents utcpAdressen As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblSuche As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents txtSuchtext As CYLARIA.ENTW.iBS.iBSTextBox
    Friend WithEvents tsmiMaskeNeuerSatz As ToolStripMenuItem
    Friend WithEvents toolstripPGM As ToolStrip
    Friend WithEvents tsbNeu As ToolStripButton
    Friend WithEvents tsbSpeichern As ToolStripButton
    Friend WithEvents tsbLoeschen As ToolStripButton
    Friend WithEvents tsbEnde As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsbHardCopy As ToolStripButton
    Friend WithEvents tsmiMaskeSpeichern As ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As ToolStripMenuItem
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnSpeichern As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ugFS As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneFS_LFDNR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uosFS_ART As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents uneFS_FIN_NR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteFS_GUELTIG_BIS As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteFS_GUELTIG_VON As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents ucboFS_BUNDESLAND As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteFS_T_FIN_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteFS_SICHERHEITS_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
End Class
