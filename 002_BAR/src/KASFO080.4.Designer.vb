Partial Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents VAR08 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MIN09 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents MAX09 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents VBE09 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VAR09 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MIN10 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents MAX10 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents VBE10 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VAR10 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents DRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_TON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel_LI As System.Windows.Forms.Panel
    Friend WithEvents Panel_RE As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_PANRELI As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
End Class
