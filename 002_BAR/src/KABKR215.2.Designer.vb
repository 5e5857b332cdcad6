Partial Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GB_PO As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents NEU_POS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NEU_IND As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NEU_ST1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NEU_ST2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NEU_ST3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NEU_ST4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NEU_ST5 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OZ_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LVME_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PO_DIM_ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PO_LVME As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents PO_LANG_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PO_LANG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PO_TEXT_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PO_TEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_ST As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ST1_TX As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_TX As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_TX As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST4_TX As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST4_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ST4_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ST1_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ST2_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ST5_TX As CYLARIA.ENTW.iBS.iBSuTextEditor

End Class
