Imports GL
Namespace Global.PRIVELIA
Partial Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents toolstripPGM As ToolStrip
    Friend WithEvents tsbNeu As ToolStripButton
    Friend WithEvents tsbSpeichern As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsbSuchen As ToolStripButton
    Friend WithEvents tsbEnde As ToolStripButton
    Friend WithEvents btnNeu As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsbHardCopy As ToolStripButton
    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents btnSpeichern As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsmiMaske As ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As ToolStripMenuItem
    Friend WithEvents tsmiFZ As ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As ToolStripMenuItem
    Friend WithEvents tsbLoeschen As ToolStripButton
    Friend WithEvents tsmiMaskeNeuerSatz As ToolStripMenuItem
    Friend WithEvents tsmiMaskeSuchen As ToolStripMenuItem
    Friend WithEvents tsmiMaskeSpeichern As ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As ToolStripMenuItem
    Friend WithEvents ugAnzeige As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents cmnLiteral As ContextMenuStrip
    Friend WithEvents tsmiVerwaltung As ToolStripMenuItem
    Friend WithEvents uteNAME1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uneIDENT As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ugrpHaupt As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents utipHinweis As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents cmnFUS As ContextMenuStrip
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteNAME2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteVNAME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSTR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboLKZ As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
End Class
End Namespace
