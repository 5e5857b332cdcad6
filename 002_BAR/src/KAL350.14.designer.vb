Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator56 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KABKT111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscb_BANK As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents DD_BANK As System.Windows.Forms.ComboBox
    Friend WithEvents CB_XRECHNUNG As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator57 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_VONBIS As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_EM As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents MWKORR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator59 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator58 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_BUFirma As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator60 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KABAD111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BUCHEN_SEQ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KABXR111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_RNR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ZTANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents CB_UBL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_QUER As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_ME0 As System.Windows.Forms.ToolStripMenuItem
End Class
