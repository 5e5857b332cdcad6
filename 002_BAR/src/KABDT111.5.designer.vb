Partial Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_I_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Galdavel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator81 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator37 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator36 As ToolStripSeparator
    Friend WithEvents tsb_23 As ToolStripButton
    Friend WithEvents tstb_Q As ToolStripTextBox
    Friend WithEvents tstb_Z As ToolStripTextBox
    Friend WithEvents tsb_QZ As ToolStripButton
    Friend WithEvents ToolStripSeparator38 As ToolStripSeparator
    Friend WithEvents TextEditor1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_XML_NEU As ToolStripMenuItem
    Friend WithEvents tsm_XML_ALT As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_XML_NEU_oSTLBNR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FEHL As ToolStripMenuItem
    Friend WithEvents PB As PictureBox
    Friend WithEvents LL_RTFTexte As combit.Reporting.ListLabel
    Friend WithEvents RTF_TEXTE As combit.Reporting.ListLabelRTFControl
    Friend WithEvents CB_GR As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
