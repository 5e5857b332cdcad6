Partial Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents uchkSONST_GLFIRMA_KBEZ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl19 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents uteEloPrivitoKRED_Ordner_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel59 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloPrivitoDEB_Ordner_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel58 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl20 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents utePW_BANKVERB As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel60 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel61 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneEloKundeStempelRebuFibuY As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneEloKundeStempelRebuFibuX As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uteEloKundeStempelRebuFibu As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents lblEloKundeStempelRebuFibu As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uchkSDS_DebKred2SDS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl21 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents uteEloRenbelioEINRNG_Mask_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel66 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloRenbelioEINRNG_Ordner_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel67 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel68 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents uneEloRenbelioStempelFIRECHBU2FIBUCHY As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneEloRenbelioStempelFIRECHBU2FIBUCHX As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uteEloRenbelioStempelFIRECHBU2FIBUCH As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel63 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel64 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel65 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel69 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloRenbelioEINRNG_Ordner_Id_gebucht As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel70 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloPrivitoSAMMEL_Ordner_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel71 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl22 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel62 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteENAIO_Aufruf As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uchkENAIO As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uteEloPrivitoVerzeichnisER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel72 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEloPrivitoTGA_Mask_Id As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel73 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
End Class
