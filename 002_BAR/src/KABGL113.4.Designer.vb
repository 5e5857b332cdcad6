Partial Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_LVVA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_VALV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FALV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FAVA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GB_GEWERK As System.Windows.Forms.GroupBox
    Friend WithEvents B_GEWERK As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents DD_GW As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents tsm_GEWERK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_LVVA As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_VALV As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_FALV As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_FAVA As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GB_EP As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuTextEditor6 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_EP As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents NN As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
