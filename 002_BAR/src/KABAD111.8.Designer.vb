Imports CYLARIA.ENTW.iBS

Partial Class KABAD111
    Inherits iBSForm

    Friend WithEvents B_BRIEFBOGEN As iBSButton


    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CB_BRUNAL As iBSCheckBox
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Monatskalender As System.Windows.Forms.MonthCalendar
    Friend WithEvents B_AUFTRAGVOM As iBSButton
    Friend WithEvents B_BAUENDE As iBSButton
    Friend WithEvents B_BAUBEGINN As iBSButton
    Friend WithEvents GB_XR As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents Vertragsnummer As iBSuTextEditor
    Friend WithEvents IBSLabel20 As iBSLabel
    Friend WithEvents Bestellnummer As iBSuTextEditor
    Friend WithEvents IBSLabel15 As iBSLabel
    Friend WithEvents Leitlinien_ID As iBSuTextEditor
    Friend WithEvents IBSLabel13 As iBSLabel
    Friend WithEvents IBSLabel22 As iBSLabel
    Friend WithEvents IBSLabel21 As iBSLabel
    Friend WithEvents eMail As iBSuTextEditor
    Friend WithEvents Telefon As iBSuTextEditor
    Friend WithEvents Ansprechpartner As iBSuTextEditor
    Friend WithEvents IBSLabel14 As iBSLabel
    Friend WithEvents IBSLabel23 As iBSLabel
    Friend WithEvents Vertragvom As iBSuDateTimeEditor
    Friend WithEvents Ansprechpartner_AG As iBSuTextEditor
    Friend WithEvents IBSLabel24 As iBSLabel
    Friend WithEvents IBSuGroupBox4 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox5 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel26 As iBSLabel
    Friend WithEvents eMail_AG As iBSuTextEditor
    Friend WithEvents IBSLabel25 As iBSLabel
    Friend WithEvents Telefon_AG As iBSuTextEditor
    Friend WithEvents LB_AUFTRAGVOM_KW As iBSLabel
    Friend WithEvents LB_BAUBEGINN_KW As iBSLabel
    Friend WithEvents LB_BAUENDE_KW As iBSLabel
    Friend WithEvents LAENGENGRAD As iBSuNumericEditor
    Friend WithEvents BREITENGRAD As iBSuNumericEditor
    Friend WithEvents B_ORT As iBSButton
    Friend WithEvents IBSLabel28 As iBSLabel
    Friend WithEvents IBSLabel27 As iBSLabel
    Friend WithEvents B_CB As iBSButton
End Class
