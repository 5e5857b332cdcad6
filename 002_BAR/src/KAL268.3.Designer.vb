Partial Class KAL268
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_AUS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents CB_NU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_GP As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents EKANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents PART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents tsm_CENTER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BAGRENZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_BAGRENZ As CYLARIA.ENTW.iBS.iBSLabel
End Class
