Partial Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel20 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ZVOM_1 As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SSUM_1 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ZVOM_2 As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SSUM_2 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ZSUM_2 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents tsb_EXCEL As System.Windows.Forms.ToolStripButton
    Friend WithEvents IBSLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SSUM_3 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ZVOM_3 As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel28 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel27 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel26 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel25 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ZVOM_4 As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents SSUM_4 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ZVOM_5 As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents SSUM_5 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents DD_BKR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents AUSF As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents SB_ARNR_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SB_ARNR As NumericUpDown
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents tsm_UM As ToolStripMenuItem
    Friend WithEvents tsm_OP As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents OPANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents UMANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_SORT_DATUM As ToolStripMenuItem
    Friend WithEvents tsm_SORT_NUMMER As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
End Class
