Partial Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents utePROXY_PORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uchkELSTER_PATHerweitern As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSONST_LOGO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSTARKE_APLoaderEXE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uchkSTARKE_ARCHIV As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uteSTARKE_ServerName As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uchkSONST_MitMitteilungen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl14 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents uosELO As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents UltraTabPageControl15 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents uchkDocuWare As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteDocuWare_Parameter1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteDocuWare_AufrufEXE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents uteELSTER_PfadZertifikat As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSDS_RG_KENNWORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteSDS_NACHRICHT_KENNWORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteELSTER_PasswortZertifikat As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uchkSDS_JedeAdresse As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uchkSONST_DruckVerwNurEigeneDateien As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents IBSLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSDS_FSB_KENNWORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel25 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel26 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSDS_BV_KENNWORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel27 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl16 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpEmail As System.Windows.Forms.GroupBox
End Class
