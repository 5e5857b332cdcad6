Imports CYLARIA.ENTW.iBS

Partial Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents uteSMTP_Passwort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uteSMTP_Benutzer As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uchkSMTP_Sicherheit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uteSMTP_Port As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uteSMTP_Server As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uteSMTP_EAdresse As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uteSMTP_EName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblSMTPBenutzer As System.Windows.Forms.Label
    Friend WithEvents lblSMTPPasswort As System.Windows.Forms.Label
    Friend WithEvents lblSMTPPort As System.Windows.Forms.Label
    Friend WithEvents lblSMTPServer As System.Windows.Forms.Label
    Friend WithEvents lblEName As System.Windows.Forms.Label
    Friend WithEvents lblEAdresse As System.Windows.Forms.Label
    Friend WithEvents lblAbsender As System.Windows.Forms.Label
    Friend WithEvents IBSLabel28 As iBSLabel
    Friend WithEvents uteSDS_ZV_KENNWORT As iBSuTextEditor
    Friend WithEvents IBSLabel29 As iBSLabel
    Friend WithEvents IBSLabel30 As iBSLabel
    Friend WithEvents uteSDS_MAHNUNG_KENNWORT As iBSuTextEditor
    Friend WithEvents IBSLabel31 As iBSLabel
    Friend WithEvents IBSLabel32 As iBSLabel
    Friend WithEvents uteSTARKE_AutoArchivVerz As iBSuTextEditor
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents uteELO_DokumentenVerzeichnis As iBSuTextEditor
    Friend WithEvents IBSLabel11 As iBSLabel
    Friend WithEvents IBSLabel12 As iBSLabel
    Friend WithEvents uteELO_IndexserverURL As iBSuTextEditor
    Friend WithEvents uteELO_Passwort As iBSuTextEditor
    Friend WithEvents IBSLabel34 As iBSLabel
    Friend WithEvents uteELO_Benutzer As iBSuTextEditor
    Friend WithEvents IBSLabel33 As iBSLabel
    Friend WithEvents UltraTabPageControl17 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel37 As iBSLabel
    Friend WithEvents uteEloKundeFirmen As iBSuTextEditor
    Friend WithEvents IBSLabel36 As iBSLabel
    Friend WithEvents IBSLabel35 As iBSLabel
    Friend WithEvents uteEloKundeAusgabeVerzeichnis As iBSuTextEditor
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents uteEloKundeAUSRNG_Mask_Id As iBSuTextEditor
    Friend WithEvents IBSLabel40 As iBSLabel
    Friend WithEvents uteEloKundeAUSRNG_Ordner_Id As iBSuTextEditor
    Friend WithEvents IBSLabel39 As iBSLabel
    Friend WithEvents IBSLabel38 As iBSLabel
    Friend WithEvents uteEloKundeEINRNG_Mask_Id As iBSuTextEditor
    Friend WithEvents IBSLabel41 As iBSLabel
End Class
