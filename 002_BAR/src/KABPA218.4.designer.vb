Partial Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_KA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssb_MH As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsm_MH_LV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_MH_VA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_STA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_NEP As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_0 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_ANZ_0 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_ANZ_B As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tstb_KA As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_BAGRENZ As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_BAGRENZ As System.Windows.Forms.Button
    Friend WithEvents BAGRENZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_KOF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
End Class
