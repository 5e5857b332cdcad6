Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_NORM As ToolStripMenuItem
    Friend WithEvents tsm_SUCHEN As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents tsm_DRUCKEN As ToolStripMenuItem
    Friend WithEvents tsm_KAL250 As ToolStripMenuItem
    Friend WithEvents tsm_KAL255 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As ToolStripSeparator
    Friend WithEvents tsm_KAL265 As ToolStripMenuItem
    Friend WithEvents tsm_KAL266 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents tsm_AUF As ToolStripMenuItem
    Friend WithEvents tsm_POS As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents tsm_MA As ToolStripMenuItem
    Friend WithEvents tsm_GE As ToolStripMenuItem
    Friend WithEvents tsm_LO As ToolStripMenuItem
    Friend WithEvents tsm_ST As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As ToolStripSeparator
    Friend WithEvents tsm_PV As ToolStripMenuItem
    Friend WithEvents tsm_SU As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents DD_KAT_MA As ToolStripComboBox
    Friend WithEvents tsm_OPTIONEN As ToolStripMenuItem
    Friend WithEvents tsm_VERDI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents tsm_PR As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents TLEKT As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents PANEL_TLEIN As Panel
    Friend WithEvents EKEIN As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_UM As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_PV As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents CB_MA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_GE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_TL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_LO As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
