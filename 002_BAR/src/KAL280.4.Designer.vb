Partial Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents B_EM As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_WORDPAD As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tsm_KASTX009 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KABSP111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_BLANKO As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_AUFTRAG As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Drucker As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents tsm_OUTLOOK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_AM As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_MTEXTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tst_Textposition As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator56 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KEISEI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_GW_BIE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_BIEBA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_LMA As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents BI_NL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_VB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_VERGABEART As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VERGABEART As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_KOMMENTAR As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KOMMENTAR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_ANLAGEN As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ANLAGEN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_CENTER As System.Windows.Forms.ToolStripMenuItem
End Class
