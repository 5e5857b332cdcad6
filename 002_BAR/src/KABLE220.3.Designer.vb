Partial Class KABLE220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_EXART As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART_PDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_GRAD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_SW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGridDocumentExporter As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_OZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_OZ_LV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_OZ_ME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_OZ_TX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F12 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents DD_KAN As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents DD_KAA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents B_KA As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_KA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton
    Private WithEvents rechner1 As rechnen
End Class
