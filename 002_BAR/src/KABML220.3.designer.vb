Partial Class KABML220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_10 As ToolStripMenuItem
    Friend WithEvents tsm_11 As ToolStripMenuItem
    Friend WithEvents tsm_12 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsm_QUER As ToolStripMenuItem
    Friend WithEvents F11 As Global.CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ZLEIN As Global.CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsb_EDITOR As ToolStripButton
    Friend WithEvents IBSLabel5 As Global.CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As Global.CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ML_N2 As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents SK_PRO As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ML_B As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LN_PRO As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As Global.CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_LNB As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_SKB As Global.CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents CB_ANZ As Global.CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents tsm_UEBERNAHME_PNR As ToolStripTextBox
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Private WithEvents rechner1 As rechnen
End Class
