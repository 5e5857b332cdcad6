Partial Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As ToolStripSeparator
    Friend WithEvents tscb_PA As ToolStripComboBox
    Friend WithEvents tsm_KA225B As ToolStripMenuItem
    Friend WithEvents tsm_KA225B_FM As ToolStripMenuItem
End Class
