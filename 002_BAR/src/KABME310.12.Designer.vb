Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_NOR_WhiteSmoke As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NOR_LightYellow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NOR_LightBlue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NOR_Pink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HIL_Standard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_HIL_LigthGreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HIL_Pink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HIL_Red As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HIL_Yellow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HIL_Gray As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KOM_Standard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KOM_LigthGreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KOM_Pink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KOM_Red As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KOM_Yellow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KOM_Gray As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_HIL_CornflowerBlue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KOM_CornflowerBlue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NOR_LavenderBlush As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NOR_Violet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HIL_Violet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KOM_Violet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NOR_Wheat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HIL_LightGray As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KOM_LightGray As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_POLI_25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_POLI_50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_POLI_VAR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator49 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_POLI_SPA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_HIL_Honeydew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HIL_WhiteSmoke As System.Windows.Forms.ToolStripMenuItem
End Class
