Partial Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents tsm_GEBUCHT As ToolStripMenuItem
    Friend WithEvents FBANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents H_TEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
    Friend WithEvents tsm_LEISTUNG As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As ToolStripSeparator
    Friend WithEvents tsm_UNULL As ToolStripMenuItem
    Friend WithEvents BLVONBIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel30 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LSTAND As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel29 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents B_LSTAND As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents A_BENUTZER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel31 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox1 As GroupBox
End Class
