Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents LOANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents GEANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_KASGW006 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents A_KOS As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents A_STD As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents XXANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents tsm_F As ToolStripMenuItem
    Friend WithEvents tsm_N As ToolStripMenuItem
    Friend WithEvents tsm_X As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents SPLITTER_HRE As SplitContainer
    Friend WithEvents tsm_QUICKY As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents tsm_BATCH As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As ToolStripSeparator
    Friend WithEvents BGW As System.ComponentModel.BackgroundWorker
    Friend WithEvents tsm_TON As ToolStripMenuItem
    Friend WithEvents SCHRITT As NumericUpDown
    Friend WithEvents B_NEU As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents H_COPY As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_K As ToolStripMenuItem
    Friend WithEvents CB_LOE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_U As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents FOLGE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator25 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator26 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator27 As ToolStripSeparator
End Class
