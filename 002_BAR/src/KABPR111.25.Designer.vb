Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_TP001 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_DAT_ANL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KUBEZ3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRLIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator149 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_AD_ALL_IDENT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AD_ALL_NAME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator192 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_AD_ALL_KDNR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator193 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_RTF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KABVA220 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_LOESCHSPERRE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_LOESCHSPERRE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscb_LPROJEKT As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator194 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstb_SUEIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsddb_X As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tstb_01 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tstb_02 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tstb_03 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tstb_04 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tstb_05 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tstb_06 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tstb_07 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tstb_08 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tstb_09 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tstb_10 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator131 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator195 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_L10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUTO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator196 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_AUTO As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_IExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_YOUTV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator197 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_Google As System.Windows.Forms.ToolStripMenuItem
End Class
