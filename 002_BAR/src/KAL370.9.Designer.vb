Imports CYLARIA.ENTW.iBS

Partial Class KAL370
    Inherits iBSForm

    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ADRINF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_VT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_CENTER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents H_SEITE As iBSuTextEditor
    Friend WithEvents L_SEITE As iBSLabel
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_GRAFIK As iBSCheckBox
    Friend WithEvents tsm_OZANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssb_MÜ As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MÜ_LV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_MÜ_VA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MÜ_SF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_STUFE1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_PFAD As iBSCheckBox
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_STUFE2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_STUFE3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_STUFE4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KABKT111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DD_BL As iBSuCombo
    Friend WithEvents IBSuGroupBox9 As iBSuGroupBox
    Friend WithEvents B_DD_BL As iBSButton
    Friend WithEvents FBD As FolderBrowserDialog
    Friend WithEvents tsm_Menge_0 As ToolStripMenuItem
    Friend WithEvents tsm_MITKBZ1 As ToolStripMenuItem
End Class
