Imports Infragistics.Win.UltraWinGrid

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents F6 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_TERM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_OZ_TERM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LV_MENGE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BL_MENGE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents GS_MENGE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents EP_FAK As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents GP As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LB_Umsatz As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TP As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents tst_Umsatz As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ADANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents F4 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_KABNR310 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents tsm_PRSUCH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_TERM As Infragistics.Win.Misc.UltraButton
    Friend WithEvents B_KZ As Infragistics.Win.Misc.UltraButton
    Friend WithEvents B_KOM_9 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents B_FAKTOR As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tsm_FAKTOR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents B_OZ As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tsm_TERM_OZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents R01 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents E01 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents R02 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents R03 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents R04 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents E04 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents E03 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents E02 As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
