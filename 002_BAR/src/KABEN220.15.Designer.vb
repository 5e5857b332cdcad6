Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator77 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator52 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_VNP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NEUNUM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_VAM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LB_VA As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VA_MENGE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents tsm_KAANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_POV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsf_KABKA111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EKT_NUM As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator57 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator56 As ToolStripSeparator
    Friend WithEvents tsm_EX215 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator58 As ToolStripSeparator
    Friend WithEvents tsm_SYN_RAF As ToolStripMenuItem
    Friend WithEvents tsm_SYN_RAL As ToolStripMenuItem
    Friend WithEvents tsm_KOF As ToolStripMenuItem
    Friend WithEvents tsm_KFAKTOR As ToolStripMenuItem
    Friend WithEvents tsm_ME As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator59 As ToolStripSeparator
    Friend WithEvents tsm_OZ2 As ToolStripMenuItem
End Class
