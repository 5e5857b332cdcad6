Partial Class ASKMESS
    Inherits System.Windows.Forms.Form


    Friend WithEvents tsmi_I_03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_I_04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_I_05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_I_06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_I_07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_I_08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_I_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_I_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssb_F As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmi_F_00 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmi_F_01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_F_02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_F_03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_F_04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_F_05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_F_06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_F_07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_F_08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_F_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_F_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssb_W As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmi_W_00 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmi_W_01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_W_02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_W_03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_W_04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_W_05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_W_06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_W_07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_W_08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_W_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_W_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssb_E As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmi_E_00 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmi_E_01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_E_02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_E_03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_E_04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_E_05 As System.Windows.Forms.ToolStripMenuItem

End Class
