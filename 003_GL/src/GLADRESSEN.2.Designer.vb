Imports CYLARIA.ENTW.iBS

Partial Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents utePLZ_STR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePF As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePLZ_PF As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteORT_PF As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteFAX As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteTEL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteTEL_PRIV As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteTEL2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteHANDY2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteHANDY1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteINTERNET As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel18 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteINTERN_EMAIL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteE_MAIL1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents udteGEB_DAT As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uosKZ_LAND As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel20 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteUST_ID As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFW_CODE As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugGruppen As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents utePostAnschrift As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteBRIEFANREDE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel24 As CYLARIA.ENTW.iBS.iBSLabel
End Class
