' Module-wide state for the BAR program: switches, paths, counters and Infragistics grid row
' references, plus two enumerations, Func for numeric function codes and KB for key identifiers.
' The fields hold no logic of their own. Other code assigns and reads them directly, so the
' initial values shown here are what any reader sees until something else sets them.
Imports CYLARIA.ENTW.iBS

Partial Module BAR_Global

 Public WARTUNG_IN_AKTIV As Boolean = False
 Public AUSLÖSER As String

 ''' <summary>
 ''' Func values are compared as plain numbers. PDF_UEBER and FTP_BILDER both equal 10000, so a
 ''' Select Case or lookup cannot tell them apart, and Func.ToString for 10000 may return either
 ''' name. New codes need values that do not collide with existing ones.
 ''' </summary>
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
  FTP_BILDER = 10000
  'WV4 : 71.000
  WV4 = 71000

#End Region

 End Enum

 Friend SERIENBRIEF As Boolean
 Friend PAPIERKORB As Boolean
 Friend SYSTEMKALENDER As Boolean
 Friend InfraGistikKonfiguration As Boolean
 Friend WORDERSATZ As Boolean


 Friend VoreinPLP As Boolean = True

 Friend WV5_VERZ As String

 Friend FRANZ As String = "F"

 Friend FREMDDB As Boolean = False
 Friend OberKat As Integer


 Friend StrV As String
 Friend StrH As String
 'Preisgruppen
 'Einkäufe


 'F7

 'F8

 'F12



 Friend AktuelleProgrammInfo As Integer


#Region "Mouse Events"

 'Infragistics
 Friend UG_MOUSE_MOVED As Infragistics.Win.UltraWinGrid.UltraGridRow
 Friend UG_MOUSE_EXIT As Infragistics.Win.UltraWinGrid.UltraGridRow

 'Derzeit alle Objekttypen
 Friend UG_MOUSE_LAST As iBSMouseEventHeader

#End Region

#Region "Ctrl Parameter"

 Friend CB_SUZEI As Boolean = False
 Friend BENUTZER_ALLE As Boolean = False

#End Region

 Friend CB_ZEBRA As Boolean = True
 Friend CB_TOOLTIP As Boolean = False

 Friend TAGESANZAHL As Integer

 Friend OO_AKTIV As Boolean = False

 'Für Zugferd
 Friend ZUGFERD_STANDARD_DPI As Integer = 300


 ''' <summary>
 ''' KB members take implicit values in declaration order, from 0 for F1 upward. Inserting or
 ''' reordering a member therefore changes the number of every key after it.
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
