Partial Class GLEinstellungen
	Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents uneEloPrivitoStempelBezahltY As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneEloPrivitoStempelBezahltX As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel75 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel76 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel77 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloPrivitoStempelBezahlt As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel78 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloRenbelioAUSRNG_Mask_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel79 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel80 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloRenbelioAUSRNG_Ordner_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel74 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox14 As GroupBox
    Friend WithEvents IBSLabel81 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneSDS_ZB_FIRMA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneSDS_ZB_KRED As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel82 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneSDS_ZB_DEB As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents lblSDS_ID_ZUSATZ As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl23 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox15 As GroupBox
    Friend WithEvents uteEloVelreNixAusgabeVerzeichnis As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel83 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloVelreNixFirmen As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel84 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel85 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl24 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox16 As GroupBox
    Friend WithEvents uteEloOATAusgabeVerzeichnis As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel86 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloOATFirmen As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel87 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel88 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl25 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox17 As GroupBox
    Friend WithEvents uteEloMELLAVIOAusgabeVerzeichnis As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel89 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloMELLAVIOFirmen As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel90 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel91 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl26 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox18 As GroupBox
    Friend WithEvents utetabyaPassword As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel94 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utetabyaUser As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel93 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utetabyaInterface As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel92 As CYLARIA.ENTW.iBS.iBSLabel

End Class
