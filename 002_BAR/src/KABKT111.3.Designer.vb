Partial Class KABKT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents PROZENT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SPLITTER_HOR As System.Windows.Forms.SplitContainer
    Friend WithEvents ZBANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ZB_SR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ZB As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SAKO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_XR As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents Leitweg_ID As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel20 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel18 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel26 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel25 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents Bestellnummer As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Vertragsnummer As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents eMail As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Telefon As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Ansprechpartner As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BANR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents eMail_AG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Telefon_AG As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
