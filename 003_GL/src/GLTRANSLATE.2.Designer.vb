Imports CYLARIA.ENTW

Partial Class GLTRANSLATE
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents toolstripPGM As ToolStrip
    Friend WithEvents tsbMenu As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsbNeu As ToolStripButton
    Friend WithEvents tsbSpeichern As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsbSuchen As ToolStripButton
    Friend WithEvents tsbEnde As ToolStripButton
    Friend WithEvents btnNeu As iBS.iBSButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsbHardCopy As ToolStripButton
    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents btnSpeichern As iBS.iBSButton
    Friend WithEvents btnEnde As iBS.iBSButton
    Friend WithEvents tsmiMaske As ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As ToolStripMenuItem
    Friend WithEvents tsmiFZ As ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As ToolStripMenuItem
    Friend WithEvents tsbLoeschen As ToolStripButton
    Friend WithEvents panHauptBereich As Panel
    Friend WithEvents cmnAnzeige As ContextMenuStrip
    Friend WithEvents tsmiLoeschen As ToolStripMenuItem
    Friend WithEvents tsmiMaskeNeuerSatz As ToolStripMenuItem
    Friend WithEvents tsmiMaskeSuchen As ToolStripMenuItem
    Friend WithEvents tsmiMaskeSpeichern As ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As ToolStripMenuItem
    Friend WithEvents udgAnzeige As iBS.iBSuGrid
    Friend WithEvents lblBez1 As iBS.iBSLabel
    Friend WithEvents uteProgBez As iBS.iBSuTextEditor
    Friend WithEvents lblProgramm As iBS.iBSLabel
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents tsmiMaskeDrucken As ToolStripMenuItem
    Friend WithEvents ucboSprache As iBS.iBSuCombo
    Friend WithEvents lblSprache As iBS.iBSLabel
    Friend WithEvents uteID As iBS.iBSuTextEditor
    Friend WithEvents lblID As iBS.iBSLabel
    Friend WithEvents lblEbene As iBS.iBSLabel
    Friend WithEvents ucboEbene As iBS.iBSuCombo
    Friend WithEvents uteWert As iBS.iBSuTextEditor
    Friend WithEvents lblWert As iBS.iBSLabel
    Friend WithEvents ulblArt As iBS.iBSLabel
    Friend WithEvents ucboArt As iBS.iBSuCombo
    Friend WithEvents ucboProgramm As iBS.iBSuCombo
    Friend WithEvents tsmiFunktionen As ToolStripMenuItem
    Friend WithEvents tsmiFktEinlesen As ToolStripMenuItem
    Friend WithEvents btnSpeichernNext As iBS.iBSButton
End Class
