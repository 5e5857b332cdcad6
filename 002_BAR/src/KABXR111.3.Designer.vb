Partial Class KABXR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents eMail As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Telefon As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Ansprechpartner As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents Vertragvom As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents Ansprechpartner_AG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuGroupBox4 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox5 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel26 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents eMail_AG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel25 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents Telefon_AG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_PDF_DATEI As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents PDF_DATEI As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents Bemerkung As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuGroupBox3 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox6 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents DB_VON As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents DB_BIS As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DB_HRNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents DB_STNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents DB_KNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents DB_BST As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DB_Ort As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
