Imports CYLARIA.ENTW.iBS
Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_LEPRO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator93 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator94 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_AUFAB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tst_Zusatztext_4 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tst_Zusatztext_5 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator95 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LB_Zusatztext_5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AD_TEXT5 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Zusatztext_4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AD_TEXT4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tscb_HEADER As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents B_BRIEFBOGEN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents LB_BRIEFBOGEN As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BRIEFBOGEN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripSeparator99 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator100 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator101 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator102 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator103 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator104 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator105 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator106 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscb_F7 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscb_F8 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsm_DRUFA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_DRUFA_250 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_DRUFA_255 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator108 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_DRUFA_350 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_DRUFA_370 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator107 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_DRUFA_DYN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator109 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator110 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_KAL113 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator111 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_P01 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_P02 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_P03 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_P04 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_P05 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_P06 As System.Windows.Forms.ToolStripButton

End Class
