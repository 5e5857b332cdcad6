Partial Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents BEBU_AGK As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents tsb_Neu As System.Windows.Forms.ToolStripButton
    Friend WithEvents F12 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_Excel As CYLARIA.ENTW.iBS.iBSButton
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
    Friend WithEvents LB_HKA As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsb_LOESCHEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_380 As System.Windows.Forms.ToolStripButton
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents B_SUCH As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LB_WUG_PRO As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_AGK_PRO As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_BGK_PRO As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_BGK As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Formel As System.Windows.Forms.Label
    Friend WithEvents tsb_KABZG111 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator

End Class
