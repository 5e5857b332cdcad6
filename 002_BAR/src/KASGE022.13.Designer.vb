Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents Panel_RE As Panel
    Friend WithEvents ToolStripSeparator29 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator30 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator31 As ToolStripSeparator
    Friend WithEvents tsm_NODAT As ToolStripMenuItem
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents PANEL_VOR As Panel
    Friend WithEvents GB_VOR As GroupBox
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DRU As ComboBox
    Friend WithEvents DD_DV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_Druckvorlagen As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_VOR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_DRD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_PDF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents LB_BIS As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GE_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel44 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_VON As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GE_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OZ_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_AB As Button
    Friend WithEvents B_OK As Button
End Class
