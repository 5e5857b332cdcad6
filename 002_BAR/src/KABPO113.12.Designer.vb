Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_POS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_RTF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_ARIAL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_ARIAL_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_ARIAL_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_ARIAL_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_COURIER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_COURIER_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_COURIER_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_COURIER_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_COURIER_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_RTF_ARIAL_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_XX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_POLI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmUMSATZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLVMenge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator49 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_RTF As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_TON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_RTF_NORM_ARIAL_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsb_OZ As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_REFOZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_REFPR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_REFSU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_MAS_AUS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents TXANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_TXANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KABKA215 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PROGRAMME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_GLME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_REF_AUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_REF_KT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_TXANZ_HINWEIS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator52 As System.Windows.Forms.ToolStripSeparator

End Class
