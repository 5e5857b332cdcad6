Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator96 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator97 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EX_POS_KT20ST_O As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator98 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator99 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EX_POS_KT40ST_O As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator100 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_GRAFIK As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GRAFIK As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Grafik As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_EX_POS_KT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TRACE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NUSTU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator101 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_DYNDS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_CR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GESAMT_B As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents SUPOS As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents tsm_F As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FIANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents GRAFIK_GRAD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator102 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EX_POS_STDVOR_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator103 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator104 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator106 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator107 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator108 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator109 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator105 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents rechner1 As rechnen
End Class
