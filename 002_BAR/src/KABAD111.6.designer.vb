Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_UE_FIBU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KZ_SOLL_BEBU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents AD_TEXT3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AD_TEXT2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BAULEITER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As ToolStripMenuItem
    Friend WithEvents tsm_TT As ToolStripMenuItem
    Friend WithEvents tsm_HILFE As ToolStripMenuItem
    Friend WithEvents tsm_INFO As ToolStripMenuItem
    Friend WithEvents LB_BAUENDE As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BAUENDE As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents LB_BAUBEGINN As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BAUBEGINN As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents LB_AUFTRAGVOM As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AUFTRAGVOM As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents VERTRAG_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AD_TEXT1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SK_AB As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SACHKONTO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KDNR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KOSTENSTELLE As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsm_MTEXTE As ToolStripMenuItem
    Friend WithEvents tst_Zusatztext_1 As ToolStripTextBox
    Friend WithEvents ToolStripSeparator56 As ToolStripSeparator
End Class
