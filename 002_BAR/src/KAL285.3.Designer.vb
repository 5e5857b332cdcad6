Partial Class KAL285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_BGK As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator77 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_INFO_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator78 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Valnolio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator79 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Galdavel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator81 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_NEP As CYLARIA.ENTW.iBS.iBSCheckBox

End Class
