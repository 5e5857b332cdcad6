Partial Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents RSUM_E As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents SSUM_E As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ZSUM_E As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents MWST As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents A_TOTAL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents A_MKZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ART As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGridDocumentExporter As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
    Friend WithEvents tsm_EXART As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART_PDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_GRAD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_LOESCHEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents RVOM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ZVOM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GB_ANZ As System.Windows.Forms.GroupBox

    Friend WithEvents ZSUM_5 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ZSUM_4 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ZSUM_3 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ZSUM_1 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel18 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
End Class
