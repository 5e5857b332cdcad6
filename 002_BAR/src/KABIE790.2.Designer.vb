Partial Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IMPORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_MARK As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_OPT As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents CB_DEL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_FNR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASLON As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASGER As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASKOA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASPOA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASTL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASFOR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_GLME As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_GLADRES As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_ALFA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASGEW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASSDA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASPST As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASKAT As CYLARIA.ENTW.iBS.iBSCheckBox

    Friend WithEvents tsb_NORM As Windows.Forms.ToolStripButton
    Friend WithEvents CB_KASBKR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_ENDE As Windows.Forms.ToolStripMenuItem
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents FIRMA_Z As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents FIRMA_Q As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator77 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_INFO_I As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator78 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Valnolio As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator79 As Windows.Forms.ToolStripSeparator
End Class
