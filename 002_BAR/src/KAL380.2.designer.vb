Imports System.Resources

Partial Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_PDF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents B_BA As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SB_VT As System.Windows.Forms.NumericUpDown
    Friend WithEvents CB_VOR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_DRD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ORG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PANEL_VOR As System.Windows.Forms.Panel
    Friend WithEvents GB_VOR As System.Windows.Forms.GroupBox
    Friend WithEvents B_AB As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents Z_BKR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LDATUM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents DATUM_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_BTL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsm_RDATUM As ToolStripMenuItem
    Friend WithEvents CB_WARTEN As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsb_HardCopy As ToolStripButton
    Friend WithEvents tsm_P13 As ToolStripMenuItem
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_LDATUM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Drucker As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DRU As ComboBox
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents RNR_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents RNR_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_RNRVON As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents tsm_ZBA_OHNE As ToolStripMenuItem
    Friend WithEvents tsm_ZBA_DAT As ToolStripMenuItem
End Class
