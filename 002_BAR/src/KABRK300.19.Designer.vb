Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents Vertragsnummer As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel20 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents Bestellnummer As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents Leitlinien_ID As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsb_XR As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator91 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents XR_AB As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents XR_OK As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents B_FIBU As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GWANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents CB_BAULEITER As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents AG_MAIL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GEZAHLT_AM As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GEZAHLT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_MB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_ANLAGE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ANLAGE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator92 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator66 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_BKR_EXP As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator95 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator93 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OPANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents CB_RKZ As CYLARIA.ENTW.iBS.iBSCheckBox
    ' Rechner
    Private WithEvents rechner1 As rechnen

End Class
