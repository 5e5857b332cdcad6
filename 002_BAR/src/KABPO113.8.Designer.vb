Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_LOESCHEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents LL_RTFTexte As Global.combit.Reporting.ListLabel
    Friend WithEvents iBSForm_Fill_Panel As Global.System.Windows.Forms.Panel
    Friend WithEvents Panel1 As Global.System.Windows.Forms.Panel
    Friend WithEvents UPB As Global.Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents F12 As Global.CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SPLITTER_VER As Global.System.Windows.Forms.SplitContainer
    Friend WithEvents SPLITTER_HLI As Global.System.Windows.Forms.SplitContainer
    Friend WithEvents OZANZ As Global.CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents SPLITTER_HL2 As Global.System.Windows.Forms.SplitContainer
    Friend WithEvents ROANZ As Global.CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents REANZ As Global.CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents GB_PO As Global.CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents GB_OZ As Global.CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_VB As Global.CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SCHRITT As Global.System.Windows.Forms.NumericUpDown
    Friend WithEvents LB_OZ As Global.CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_POS As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_IND As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST1 As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST2 As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST3 As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST4 As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST5 As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents F8 As Global.CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F6 As Global.CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F7 As Global.CYLARIA.ENTW.iBS.iBSButton
End Class
