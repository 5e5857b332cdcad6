Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents POAUS As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_EX_POS_VA_MEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EX_POS_ME____ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EX_POS_KT20ST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EX_POS_KT40ST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EX_POS_EP_KAL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EX_POS_EP_ZIL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EX_POS_EP_FAK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EX_POS_NACHLA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EX_POS_POSART As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EX_POS_EP_KOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EX_POS_KALKOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F4 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_KAL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_215 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_220 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EX_POS_STDVOR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_OZANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_OZANZ_LV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_OZANZ_EP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EXPAND As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM_ARIAL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM_ARIAL_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM_ARIAL_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM_ARIAL_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM_COURIER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM_COURIER_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM_COURIER_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM_COURIER_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM_COURIER_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_OZEX As System.Windows.Forms.ToolStripMenuItem
End Class
