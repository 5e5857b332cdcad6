Partial Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents uchktabyaGNR_fromtabya As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchktabyaBST_totabya As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents utetabyaGNR_totabya As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utetabyaGNR_fromtabya As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utetabyaBST_totabya As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel112 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utetabyaProtVerzeichnis As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel113 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl28 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel114 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteAMAGNO_Aufruf As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uchkAMAGNO As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents IBSLabel116 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloOATANGEBOT_Mask_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel117 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloOATANGEBOT_Ordner_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel121 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel124 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteDokuBit_Aufruf As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel125 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteDokuBit_ParameterER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel126 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteDokuBit_ParameterAR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents btnELOCheckIndexServer As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents uteEloOAT_Stichwortliste As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel127 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloOAT_Stichwortliste_Werte As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel128 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents utePW_FIBUL3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel129 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePW_FIBUL4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel132 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePW_FIBUL2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel131 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePW_FIBUL1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel130 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuLabel2 As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents utetabyaBEW_fromtabya As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uchktabyaBEW_fromtabya As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents unetabyaERFKREIS As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel134 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel135 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloDuSEINRNG_Mask_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel136 As CYLARIA.ENTW.iBS.iBSLabel

End Class
