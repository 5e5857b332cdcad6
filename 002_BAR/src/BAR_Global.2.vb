Imports CYLARIA.ENTW.iBS

Module BAR_Global

 Public WARTUNG_IN_AKTIV As Boolean = False
 Public AUSLÖSER As String

 Public Enum Func

#Region "060_003_Wartung_Ortsdaten_Inverzeichnis"

  FKT_060_003_Wartung_Ortsdaten_Inverzeichnis = 60003

#End Region

#Region "060_004_Wartung_Glossar"

  FKT_060_004_Wartung_Glossar = 60004

  'Status Konstanten 
  DIALOG00 = 0
  DIALOG01 = 1
  DIALOG02 = 2
  DIALOG03 = 3
  DIALOG04 = 4
  DIALOG05 = 5
  DIALOG06 = 6
  DIALOG07 = 7
  DIALOG08 = 8
  DIALOG09 = 9
  DIALOG10 = 10
  DIALOG11 = 11
  DIALOG12 = 12
  DIALOG13 = 13
  DIALOG14 = 14
  DIALOG15 = 15

#End Region

#Region "PDF, Zebra, Suchen und Drucken"

  PDF_UEBER = 10000
  PDF_AB = 19999
  PDF_KUNDE = 20000
  PDF_VORL = 30000
  SUE_ANZ = 40000
  SUE_WIF = 40002
  SUE_PRO = 40003
  PDF_TL = 80000
  PDF_LF = 90000
  FKT_261_010_PDF_FAX = 261010
  FKT_261_020_PDF_EMAIL = 261020
  EXCEL_VIEW_TL = 80003
  LOHNAUFTRAG = 80004
  PDF_DIV = 80005
  ZEBRA = 90006

#End Region

#Region "Frei"

#End Region

#Region "Sonstige Funktionen"

  'Dokumente anzeigen : Shift PgDn
  DOKUMENTE = 1100
  ''' <summary>
  ''' FTP_BILDER has the same value, 10000, as PDF_UEBER. Code that branches on the number cannot
  ''' tell the two apart, and converting 10000 back to a name gives only one of them.
  ''' </summary>
  FTP_BILDER = 10000
  'WV4 : 71.000
  WV4 = 71000

#End Region

 End Enum

 ''' <summary>
 ''' LADE_USER turns this on when the TOOLTIP entry is empty, so False only lasts until the user
 ''' settings are read.
 ''' </summary>
 Friend TOOLTIP_EIN As Boolean = False
 Friend ZEBRA_EIN As Boolean = True
 Friend SERIENBRIEF As Boolean
 Friend PAPIERKORB As Boolean
 Friend SYSTEMKALENDER As Boolean
 Friend InfraGistikKonfiguration As Boolean
 Friend WORDERSATZ As Boolean
 Friend RTF_AKTIV As Boolean
 Friend ZeitStempel As Boolean
 ''' <summary>
 ''' Stays at 9 unless the global settings supply a value greater than zero.
 ''' </summary>
 Friend RTF_CPI As Integer = 9
 Friend ALF_FNR As Integer
 Friend PR_FIRMA As Integer
 Friend UPB_WiN As Boolean

 Friend FASTVIEWER As String
 Friend PDFVIEWER As String
 Friend PDFVIEWER_USER As String

 Friend VoreinPLP As Boolean = True
 Friend BAUAKTE As String
 Friend BAUAKTE_PR As String
 Friend DRUCKVORLAGEN As String
 Friend REB_BILDER As String
 Friend ExcelVerzeichnis As String
 Friend TMPDIR As String

 Friend ProgrammVerzeichnis As String
 Friend WV5_VERZ As String
 Friend WORD_Aufruf As Boolean = False

 ''' <summary>
 ''' This is declared as String, but LADE_GLOBAL assigns the numbers 1 and 0, so it holds the text
 ''' "1" or "0".
 ''' </summary>
 Friend GRADEINGABEN As String
 Friend FRANZ As String = "F"

 Friend FREMDDB As Boolean = False
 ''' <summary>
 ''' LADE_GLOBAL, LADE_USER and Lese_Mengeneinheiten set this to -999 when a database connection
 ''' cannot be opened. The message paths set it to 0 before showing ASK.
 ''' </summary>
 Friend DollarStatus As Integer
 Friend OberKat As Integer
 Friend PunktAnzahl As Integer
 Friend PunktAnzahlBold As Boolean
 ''' <summary>
 ''' The default is 3. LADE_USER replaces any configured value outside 1 to 10 with 3.
 ''' </summary>
 Friend ActiveCellBorderThickness As Integer = 3
 Friend CB_WV As Boolean = True
 Friend AutoBenutzer As Boolean
 Friend SQL_DEVELOPER As String

 Friend TT_DELAY As Integer

 Friend StrV As String
 Friend StrH As String
 Friend FARBE_AKT_V As Drawing.Color
 Friend FARBE_AKT_H As Drawing.Color
 Friend FARBE_ANZ_V As Drawing.Color
 Friend FARBE_ANZ_H As Drawing.Color
 Friend FARBE_WIF_V As Drawing.Color
 Friend FARBE_WIF_H As Drawing.Color
 Friend FARBE_PRO_V As Drawing.Color
 Friend FARBE_PRO_H As Drawing.Color
 Friend FARBE_NOTIZ_V As Drawing.Color
 Friend FARBE_NOTIZ_H As Drawing.Color
 Friend FARBE_HIL_V As Drawing.Color
 Friend FARBE_HIL_H As Drawing.Color
 Friend FARBE_HIR_V As Drawing.Color
 Friend FARBE_HIR_H As Drawing.Color
 Friend FARBE_HIG_V As Drawing.Color
 Friend FARBE_HIG_H As Drawing.Color
 Friend FARBE_HIS_V As Drawing.Color
 Friend FARBE_HIS_H As Drawing.Color
 'Preisgruppen
 Friend POANZ_FARBE_V1 As Drawing.Color
 Friend POANZ_FARBE_H1 As Drawing.Color
 Friend POANZ_FARBE_V2 As Drawing.Color
 Friend POANZ_FARBE_H2 As Drawing.Color
 Friend POANZ_FARBE_V3 As Drawing.Color
 Friend POANZ_FARBE_H3 As Drawing.Color
 'Einkäufe
 Friend EKANZ_FARBE_V1 As Drawing.Color
 Friend EKANZ_FARBE_H1 As Drawing.Color
 Friend EKANZ_FARBE_V2 As Drawing.Color
 Friend EKANZ_FARBE_H2 As Drawing.Color

 Friend TLANZ_FARBE_V As Drawing.Color
 Friend TLANZ_FARBE_H As Drawing.Color
 Friend AKT_ZEILE_V As Drawing.Color
 Friend AKT_ZEILE_H As Drawing.Color

 'F7
 Friend F7_FARBE_V As Drawing.Color
 Friend F7_FARBE_H As Drawing.Color

 'F8
 Friend F8_FARBE_V As Drawing.Color
 Friend F8_FARBE_H As Drawing.Color

 'F12
 Friend F12_FARBE_V As Drawing.Color
 Friend F12_FARBE_H As Drawing.Color

 Friend STATUS_FARBE_V As Drawing.Color
 Friend STATUS_FARBE_H As Drawing.Color
 Friend SAANZ_FARBE_V As Drawing.Color
 Friend SAANZ_FARBE_H As Drawing.Color

 Friend UPB_FARBE_V As Drawing.Color
 Friend UPB_FARBE_H As Drawing.Color

 Friend AktuelleProgrammInfo As Integer

 Friend ASKText As String

#Region "Mouse Events"

 'Infragistics
 Friend UG_MOUSE_MOVED As Infragistics.Win.UltraWinGrid.UltraGridRow
 Friend UG_MOUSE_EXIT As Infragistics.Win.UltraWinGrid.UltraGridRow

 'Derzeit alle Objekttypen
 Friend UG_MOUSE_LAST As iBSMouseEventHeader

#End Region

#Region "Ctrl Parameter"

 Friend CB_SUZEI As Boolean = False
 Friend SUEIN_AKTIV As Boolean = False
 Friend SUEIN_AB As Integer
 Friend BENUTZER_ALLE As Boolean = False

#End Region

 Friend CB_ZEBRA As Boolean = True
 Friend CB_TOOLTIP As Boolean = False

 Friend TAGESANZAHL As Integer

 Friend OO_AKTIV As Boolean = False

 'Für Zugferd
 Friend ZUGFERD_STANDARD_DPI As Integer = 300

 ''' <summary>
 ''' Set from the primary screen's full bounds at the end of LADE_USER. It stays zero until then,
 ''' and also stays zero if LADE_USER leaves early.
 ''' </summary>
 Friend SCREEN_HOR As Integer
 Friend SCREEN_VER As Integer

 ''' <summary>
 ''' KB members have no explicit values, so they count up from F1 = 0 in the declared order.
 ''' Inserting a member in the middle renumbers every member after it.
 ''' </summary>
 Public Enum KB
  F1
  F2
  F3
  F4
  F5
  F6
  F7
  F8
  F9
  F10
  F11
  F12
  F_03
  SHIFT_R
  CTRL_R
  CTRL_F4
  LEERTASTE
  SHIFT_UP
  SHIFT_DN
  ESC
  ENTER
  SHIFT_PGDN
  SHIFT_PGUP
  SHIFT_ENTER
  PFEIL_AB
  PFEIL_AUF
 End Enum

End Module
