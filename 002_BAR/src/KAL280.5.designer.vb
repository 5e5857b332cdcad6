Partial Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents SB_NRVON As System.Windows.Forms.NumericUpDown
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_ANSCH As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_ENDE1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_PFAD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator77 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_INFO_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator78 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Höhne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator79 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Breukel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Bumb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Beck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator81 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_ST As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsb_UM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GOANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UGANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents CB_PDF_1 As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
