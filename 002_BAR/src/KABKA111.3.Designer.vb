Partial Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_MIT_LEI As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_STD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_EUR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents KAART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KA_SUM As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents CB_P03 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents GB_FAK As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents MLB_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents MLN_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel20 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KFAK As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ML As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents WUG As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents AGK As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ZFAK As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents BFAK As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents MLB As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents BEBU_SACH As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents BEBU_BGK As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents BEBU_ZUF As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BGK As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents KOM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BEBU_WUG As CYLARIA.ENTW.iBS.iBSuNumericEditor
End Class
