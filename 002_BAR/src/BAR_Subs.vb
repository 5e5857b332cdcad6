' Shared helpers for the BAR program. They load global and per-user settings from the KAVOR and
' KAUSERZ tables into BAR fields, apply fonts and grid colours, filter DataViews by typed search
' words, read units of measure, compute calendar weeks, and open or close PDF viewers. Settings
' are stored as keyed items in one text column and read with GetItemID. Messages are built with
' PutItemID into BAR.ASKText and shown by BAR.ASK. LADE_GLOBAL should run before PDF_Anzeige,
' which falls back to its PDFVIEWER. LADE_USER should run before PALAB and iBSuGrid_InitFarben,
' which use the font size and colours it sets.
Imports System.IO
Imports System.Text
Imports System.Drawing
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.iBSTranslate
Imports GL.iBSVariable

Module BAR_Subs

 ''' <summary>
 ''' Gives each direct child Label, iBSLabel, CheckBox or iBSCheckBox a Microsoft Sans Serif font at
 ''' BAR.PunktAnzahl points, bold when PunktAnzahlBold is True. Every other child, containers
 ''' included, is passed to BAR.PALAB instead. The return value is False in every case, so callers
 ''' learn nothing from it.
 ''' </summary>
 Public Function PALAB(ByRef ue_control As System.Windows.Forms.Control) As Boolean

  For Each la_control As Control In ue_control.Controls

   If TypeOf la_control Is Label Or TypeOf la_control Is iBSLabel Then
    If PunktAnzahlBold = True Then
     la_control.Font = New System.Drawing.Font("Microsoft Sans Serif", PunktAnzahl, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Else
     la_control.Font = New System.Drawing.Font("Microsoft Sans Serif", PunktAnzahl, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End If
   ElseIf TypeOf la_control Is CheckBox Or TypeOf la_control Is iBSCheckBox Then
    If PunktAnzahlBold = True Then
     la_control.Font = New System.Drawing.Font("Microsoft Sans Serif", PunktAnzahl, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Else
     la_control.Font = New System.Drawing.Font("Microsoft Sans Serif", PunktAnzahl, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End If
   Else
    Call BAR.PALAB(la_control)
   End If

  Next

  Return False

 End Function

 ''' <summary>
 ''' Builds a RowFilter on the column ALL from the search text. Words separated by spaces must all
 ''' match: each as a prefix when _art is True, or anywhere in the value when _art is False.
 ''' Example: "ab  c'd" with _art False becomes ALL like '%ab%' and ALL like '%c''d%'. An empty or
 ''' Nothing _su yields an empty filter, which shows every row.
 ''' </summary>
 Public Sub SUCHEN(ByVal _dv As DataView, ByVal _su As String, ByVal _art As Boolean)
  Try
   ' in der Anwendung::: _art=false (TAG_ART)
   Dim suche_welch As String = ""
   Dim si As String = _su
   If si = "" Then 'Suchfeld ist leer -> keine Einschränkung
   Else
    ' Shrinks every run of spaces to a single space, so Split yields no empty words between words;
    ' the body runs at least once. A leading or trailing space still produces an empty word, whose
    ' pattern '%%' or '%' matches every non-null value.
    Do
     si = si.Replace("  ", " ")
    Loop Until InStr(si, "  ") = 0
    Dim _suche() As String = si.Split(" ")
    For ii As Integer = 0 To _suche.Length - 1
     ' Single quotes in each word are doubled so they stay inside the quoted literal of the filter
     ' expression instead of ending it.
     If ii = 0 Then
      If _art = True Then
       'erste Zeichen
       suche_welch = "ALL like '" & _suche(ii).Replace("'", "''") & "%'"
      Else
       suche_welch = "ALL like '%" & _suche(ii).Replace("'", "''") & "%'"
      End If

     Else
      ' Later words are appended with and, so each additional word narrows the result further.
      If _art = True Then
       'erste Zeichen
       suche_welch &= " and ALL like '" & _suche(ii).Replace("'", "''") & "%'"
      Else
       suche_welch &= " and ALL like '%" & _suche(ii).Replace("'", "''") & "%'"
      End If

     End If

    Next

   End If
   Try
    ' If the DataView rejects the expression, for example because the table has no ALL column, the
    ' exception is swallowed here and the caller gets no error signal.
    _dv.RowFilter = suche_welch
   Catch ex As Exception

   End Try
  Catch ex As Exception

  End Try
 End Sub

 ''' <summary>
 ''' Laden und Prüfen der globalen Variablen, die über die Masken-Programmierung 102010 gepflegt werden.
 ''' </summary>
 ''' <remarks>Die Werte aus der Tabelle Kavor stehen anschließend global zur Verfügung.</remarks>
 Public Sub LADE_GLOBAL()

  ' Reads the KAVOR row with PROGRAMM GLOBAL and BENUTZER ALLE, takes its DRVOR text, and fills
  ' BAR paths and switches from the keyed items in it. Missing required entries and missing
  ' directories raise an OK-only message through BAR.ASK but do not stop loading. Only a missing
  ' KAVOR row ends the method early. Any exception goes to Fehlermeldung and skips all remaining
  ' steps.
  BAR.ASKText = ""

  Dim auvar As New AppVariable

  Dim cnODBC_k As New Odbc.OdbcConnection
  Dim cnODBC_d As New Odbc.OdbcConnection
  Dim OdbcAdapter As New Odbc.OdbcDataAdapter
  Dim d_table As New DataTable

  ' BAUAKTE and DRUCKVORLAGEN are reset so that values from an earlier call do not survive when
  ' loading fails before they are read again.
  BAR.BAUAKTE = ""
  BAR.DRUCKVORLAGEN = ""

  Dim ODBC_COMMAND As Odbc.OdbcCommand

  ' A failed Open only sets DollarStatus to -999 and does not stop the method; the queries below
  ' still use these connections.
  Try
   cnODBC_d.ConnectionString = auvar.cnnStrgDBIBS
   cnODBC_d.Open()

   cnODBC_k.ConnectionString = auvar.cnnStrgKAIBS
   cnODBC_k.Open()

  Catch ex As Exception
   BAR.DollarStatus = -999
  End Try

  ODBC_COMMAND = New Odbc.OdbcCommand
  ODBC_COMMAND.Parameters.Clear()

  Try

   With ODBC_COMMAND
    .Connection = cnODBC_k
    ' ODBC binds parameters to the ? markers by position, not by name, so PROGRAMM must be added
    ' before BENUTZER.
    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

    .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
    .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

    .CommandType = CommandType.Text
   End With

   OdbcAdapter.SelectCommand = ODBC_COMMAND

   d_table.Clear()
   OdbcAdapter.Fill(d_table)

   Dim DRVOR As String = ""

   ' Without the global row nothing can be configured, so the user is told and the method returns.
   ' The Finally block still disposes the command and both connections on this path.
   If d_table.Rows.Count = 0 Then

    BAR.ASKText = ""
    ' The dialog content is built as keyed items in BAR.ASKText: T0 carries the message, B0 the
    ' single button caption OK, and the remaining T and B items are set empty.
    PutItemID(BAR.ASKText, "T0", "Die Globalen Einstellungen sind nicht vorhanden!")
    PutItemID(BAR.ASKText, "T1", "")
    PutItemID(BAR.ASKText, "T2", "")
    PutItemID(BAR.ASKText, "T3", "")
    PutItemID(BAR.ASKText, "T4", "")
    PutItemID(BAR.ASKText, "T5", "")

    PutItemID(BAR.ASKText, "B0", "OK")
    PutItemID(BAR.ASKText, "B1", "")
    PutItemID(BAR.ASKText, "B2", "")
    PutItemID(BAR.ASKText, "B3", "")
    PutItemID(BAR.ASKText, "B4", "")
    PutItemID(BAR.ASKText, "B5", "")

    PutItemID(BAR.ASKText, "BI", "W")

    BAR.DollarStatus = 0

    Call BAR.ASK()
    Exit Sub

   Else

    ' DRVOR holds all global settings as keyed items, each read below with GetItemID by its key. A
    ' DBNull in DRVOR makes CType throw, which ends the method in the outer Catch.
    DRVOR = CType(d_table.Rows(0).Item("DRVOR"), String)

    BAR.ProgrammVerzeichnis = iBSStr(GetItemID(DRVOR, "DLL")).Trim

    ' A missing program directory is reported, but loading continues; the steps below still run
    ' with the empty value.
    If BAR.ProgrammVerzeichnis = "" Then
     BAR.ASKText = ""
     PutItemID(BAR.ASKText, "T0", "Der Eintrag für das Programmverzeichnis fehlt in den Globaleinstellungen!")
     PutItemID(BAR.ASKText, "T1", "")
     PutItemID(BAR.ASKText, "T2", "")
     PutItemID(BAR.ASKText, "T3", "")
     PutItemID(BAR.ASKText, "T4", "")
     PutItemID(BAR.ASKText, "T5", "")

     PutItemID(BAR.ASKText, "B0", "OK")
     PutItemID(BAR.ASKText, "B1", "")
     PutItemID(BAR.ASKText, "B2", "")
     PutItemID(BAR.ASKText, "B3", "")
     PutItemID(BAR.ASKText, "B4", "")
     PutItemID(BAR.ASKText, "B5", "")

     PutItemID(BAR.ASKText, "BI", "W")

     BAR.DollarStatus = 0

     Call BAR.ASK()

    End If

    ' Unlike the other entries, a missing FASTVIEWER entry is reported with a plain MessageBox
    ' instead of BAR.ASK.
    BAR.FASTVIEWER = iBSStr(GetItemID(DRVOR, "FASTVIEWER")).Trim
    If BAR.FASTVIEWER = "" Then
     MessageBox.Show("Der Eintrag für die Internetfernwartung fehlt in den Globaleinstellungen!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End If

    BAR.PDFVIEWER = iBSStr(GetItemID(DRVOR, "PDFVIEWER")).Trim

    BAR.BAUAKTE = iBSStr(GetItemID(DRVOR, "BAUAKTE")).Trim 'Dies hat anschließend Vorrang vor KASFIT
    BAR.BAUAKTE_PR = iBSStr(GetItemID(DRVOR, "BAUAKTE_PR")).Trim

    Dim _OdbcAdapter As New Odbc.OdbcDataAdapter
    Dim _d_table As New DataTable
    Dim ODBC_COMMAND_FIT As New Odbc.OdbcCommand

    ' The KASFIT row for auvar.FIRMA replaces the BAUAKTE value from DRVOR whenever its own
    ' BAUAKTE column is non-blank. The DRVOR value survives only when KASFIT has no row, a blank
    ' entry, or the lookup fails, because any error here is swallowed.
    Try
     With ODBC_COMMAND_FIT
      .Connection = cnODBC_k
      .CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ?"
      .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = auvar.FIRMA
      .CommandType = CommandType.Text
     End With
     _OdbcAdapter.SelectCommand = ODBC_COMMAND_FIT

     _d_table = New DataTable
     _OdbcAdapter.Fill(_d_table)

     If _d_table.Rows.Count > 0 Then

      If iBSStr(_d_table.Rows(0).Item("BAUAKTE")).Trim <> "" Then

       BAR.BAUAKTE = iBSStr(_d_table.Rows(0).Item("BAUAKTE")).Trim

      End If

     End If

    Catch ex As Exception
    Finally
     ODBC_COMMAND_FIT.Dispose()
    End Try

    BAR.DRUCKVORLAGEN = iBSStr(GetItemID(DRVOR, "DRUCK")).Trim
    ' When DRUCK is present, it is also handed to auvar.PfadLLVorlagen. When it is missing, only
    ' the message is shown and PfadLLVorlagen keeps whatever it held.
    If BAR.DRUCKVORLAGEN = "" Then
     BAR.ASKText = ""
     PutItemID(BAR.ASKText, "T0", "Der Eintrag für das Verzeichnis der Druckvorlagen fehlt in den Globaleinstellungen!")
     PutItemID(BAR.ASKText, "T1", "")
     PutItemID(BAR.ASKText, "T2", "")
     PutItemID(BAR.ASKText, "T3", "")
     PutItemID(BAR.ASKText, "T4", "")
     PutItemID(BAR.ASKText, "T5", "")

     PutItemID(BAR.ASKText, "B0", "OK")
     PutItemID(BAR.ASKText, "B1", "")
     PutItemID(BAR.ASKText, "B2", "")
     PutItemID(BAR.ASKText, "B3", "")
     PutItemID(BAR.ASKText, "B4", "")
     PutItemID(BAR.ASKText, "B5", "")

     PutItemID(BAR.ASKText, "BI", "W")

     BAR.DollarStatus = 0

     Call BAR.ASK()

    Else
     auvar.PfadLLVorlagen = BAR.DRUCKVORLAGEN
    End If

    BAR.REB_BILDER = iBSStr(GetItemID(DRVOR, "REB")).Trim
    If BAR.REB_BILDER = "" Then
     BAR.ASKText = ""
     PutItemID(BAR.ASKText, "T0", "Der Eintrag für das Verzeichnis der REB Formelbilder fehlt in den Globaleinstellungen [-->...\REB]!")
     PutItemID(BAR.ASKText, "T1", "")
     PutItemID(BAR.ASKText, "T2", "")
     PutItemID(BAR.ASKText, "T3", "")
     PutItemID(BAR.ASKText, "T4", "")
     PutItemID(BAR.ASKText, "T5", "")

     PutItemID(BAR.ASKText, "B0", "OK")
     PutItemID(BAR.ASKText, "B1", "")
     PutItemID(BAR.ASKText, "B2", "")
     PutItemID(BAR.ASKText, "B3", "")
     PutItemID(BAR.ASKText, "B4", "")
     PutItemID(BAR.ASKText, "B5", "")

     PutItemID(BAR.ASKText, "BI", "W")

     BAR.DollarStatus = 0

     Call BAR.ASK()

    End If

    ' ExcelVerzeichnis is the one path taken without Trim, so any surrounding spaces stay in it.
    BAR.ExcelVerzeichnis = iBSStr(GetItemID(DRVOR, "EXL"))

    'Prüfungen

    Dim DLL_und As String = ""

    ' LL_DLL replaces auvar.PfadLL_DLL only when non-blank; otherwise the path already held there
    ' is kept.
    If iBSStr(GetItemID(DRVOR, "LL_DLL")).Trim <> "" Then
     auvar.PfadLL_DLL = iBSStr(GetItemID(DRVOR, "LL_DLL")).Trim 'Dies hat anschließend Vorrang vor Kaapp
    End If

    If auvar.PfadLL_DLL.IndexOf("LL22") >= 0 Then
     DLL_und = " und LL.DLL"
    Else
     DLL_und = ""
    End If

    BAR.SQL_DEVELOPER = iBSStr(GetItemID(DRVOR, "SQL_DEVELOPER")).Trim

    Dim laufende_nummer As Integer = 0
    Dim alter_pfad As String = ""

    ' For each configured path that does not exist, the first two characters, such as a drive
    ' letter and colon, are replaced by C:\IBS and the result is checked again. Example: K:\DLL
    ' has length 6, so Substring(2, 4) gives \DLL and the result is C:\IBS\DLL. The rewritten path
    ' stays in the BAR field even when it does not exist either. A value shorter than two
    ' characters makes Substring throw, which ends the method in the outer Catch.
    If BAR.ProgrammVerzeichnis = "" Then

    ElseIf System.IO.Directory.Exists(BAR.ProgrammVerzeichnis) = False Then

     'neuer Pfad ->> C:\....
     laufende_nummer = BAR.ProgrammVerzeichnis.Length
     alter_pfad = BAR.ProgrammVerzeichnis
     BAR.ProgrammVerzeichnis = "C:\IBS" & BAR.ProgrammVerzeichnis.Substring(2, laufende_nummer - 2)

     ' The user is told only when neither the configured nor the rewritten location exists, and
     ' the message shows both paths.
     If System.IO.Directory.Exists(BAR.ProgrammVerzeichnis) = False Then

      BAR.ASKText = ""
      PutItemID(BAR.ASKText, "T0", "Das Verzeichnis:")
      PutItemID(BAR.ASKText, "T1", BAR.ProgrammVerzeichnis)
      PutItemID(BAR.ASKText, "T2", "und|oder")
      PutItemID(BAR.ASKText, "T3", alter_pfad)
      PutItemID(BAR.ASKText, "T4", "fehlt auf dem Datenträger!")
      PutItemID(BAR.ASKText, "T5", "")

      PutItemID(BAR.ASKText, "B0", "OK")
      PutItemID(BAR.ASKText, "B1", "")
      PutItemID(BAR.ASKText, "B2", "")
      PutItemID(BAR.ASKText, "B3", "")
      PutItemID(BAR.ASKText, "B4", "")
      PutItemID(BAR.ASKText, "B5", "")

      PutItemID(BAR.ASKText, "BI", "W")

      BAR.DollarStatus = 0

      Call BAR.ASK()

     End If

    End If

    ' FASTVIEWER names a file, so File.Exists is used instead of Directory.Exists; the same C:\IBS
    ' rewrite applies.
    If BAR.FASTVIEWER = "" Then

    ElseIf File.Exists(BAR.FASTVIEWER) = False Then

     'neuer Pfad ->> C:\....
     laufende_nummer = BAR.FASTVIEWER.Length
     alter_pfad = BAR.FASTVIEWER
     BAR.FASTVIEWER = "C:\IBS" & BAR.FASTVIEWER.Substring(2, laufende_nummer - 2)

     If File.Exists(BAR.FASTVIEWER) = False Then

      BAR.ASKText = ""
      PutItemID(BAR.ASKText, "T0", "Die Datei:")
      PutItemID(BAR.ASKText, "T1", BAR.FASTVIEWER)
      PutItemID(BAR.ASKText, "T2", "und|oder")
      PutItemID(BAR.ASKText, "T3", alter_pfad)
      PutItemID(BAR.ASKText, "T4", "fehlt auf dem Datenträger!")
      PutItemID(BAR.ASKText, "T5", "")

      PutItemID(BAR.ASKText, "B0", "OK")
      PutItemID(BAR.ASKText, "B1", "")
      PutItemID(BAR.ASKText, "B2", "")
      PutItemID(BAR.ASKText, "B3", "")
      PutItemID(BAR.ASKText, "B4", "")
      PutItemID(BAR.ASKText, "B5", "")

      PutItemID(BAR.ASKText, "BI", "W")

      BAR.DollarStatus = 0

      Call BAR.ASK()

     End If

    End If


    'BAUAKTE
    If BAR.BAUAKTE = "" Then

    ElseIf Directory.Exists(BAR.BAUAKTE) = False Then

     'neuer Pfad ->> C:\....
     laufende_nummer = BAR.BAUAKTE.Length
     ' BAUAKTE may already hold the KASFIT value at this point, so that path is the one checked
     ' and rewritten.
     alter_pfad = BAR.BAUAKTE
     BAR.BAUAKTE = "C:\IBS" & BAR.BAUAKTE.Substring(2, laufende_nummer - 2)

     If Directory.Exists(BAR.BAUAKTE) = False Then

      BAR.ASKText = ""
      PutItemID(BAR.ASKText, "T0", "Das Verzeichnis:")
      PutItemID(BAR.ASKText, "T1", BAR.BAUAKTE)
      PutItemID(BAR.ASKText, "T2", "und|oder")
      PutItemID(BAR.ASKText, "T3", alter_pfad)
      PutItemID(BAR.ASKText, "T4", "fehlt auf dem Datenträger!")
      PutItemID(BAR.ASKText, "T5", "")

      PutItemID(BAR.ASKText, "B0", "OK")
      PutItemID(BAR.ASKText, "B1", "")
      PutItemID(BAR.ASKText, "B2", "")
      PutItemID(BAR.ASKText, "B3", "")
      PutItemID(BAR.ASKText, "B4", "")
      PutItemID(BAR.ASKText, "B5", "")

      PutItemID(BAR.ASKText, "BI", "W")

      BAR.DollarStatus = 0

      Call BAR.ASK()

     End If

    End If

    'DRUCKVORLAGEN
    If BAR.DRUCKVORLAGEN = "" Then

    ElseIf Directory.Exists(BAR.DRUCKVORLAGEN) = False Then

     'neuer Pfad ->> C:\....
     laufende_nummer = BAR.DRUCKVORLAGEN.Length
     alter_pfad = BAR.DRUCKVORLAGEN
     BAR.DRUCKVORLAGEN = "C:\IBS" & BAR.DRUCKVORLAGEN.Substring(2, laufende_nummer - 2)

     If Directory.Exists(BAR.DRUCKVORLAGEN) = False Then

      BAR.ASKText = ""
      PutItemID(BAR.ASKText, "T0", "Das Verzeichnis:")
      PutItemID(BAR.ASKText, "T1", BAR.DRUCKVORLAGEN)
      PutItemID(BAR.ASKText, "T2", "und|oder")
      PutItemID(BAR.ASKText, "T3", alter_pfad)
      PutItemID(BAR.ASKText, "T4", "fehlt auf dem Datenträger!")
      PutItemID(BAR.ASKText, "T5", "")

      PutItemID(BAR.ASKText, "B0", "OK")
      PutItemID(BAR.ASKText, "B1", "")
      PutItemID(BAR.ASKText, "B2", "")
      PutItemID(BAR.ASKText, "B3", "")
      PutItemID(BAR.ASKText, "B4", "")
      PutItemID(BAR.ASKText, "B5", "")

      PutItemID(BAR.ASKText, "BI", "W")

      BAR.DollarStatus = 0

      Call BAR.ASK()

     End If

    End If

    'Formelbilder
    If BAR.REB_BILDER = "" Then

    ElseIf Directory.Exists(BAR.REB_BILDER) = False Then

     'neuer Pfad ->> C:\....
     laufende_nummer = BAR.REB_BILDER.Length
     alter_pfad = BAR.REB_BILDER
     BAR.REB_BILDER = "C:\IBS" & BAR.REB_BILDER.Substring(2, laufende_nummer - 2)

     If Directory.Exists(BAR.REB_BILDER) = False Then

      BAR.ASKText = ""
      PutItemID(BAR.ASKText, "T0", "Das Verzeichnis der REB Bilder:")
      PutItemID(BAR.ASKText, "T1", BAR.REB_BILDER)
      PutItemID(BAR.ASKText, "T2", "und|oder")
      PutItemID(BAR.ASKText, "T3", alter_pfad)
      PutItemID(BAR.ASKText, "T4", "fehlt auf dem Datenträger!")
      PutItemID(BAR.ASKText, "T5", "")

      PutItemID(BAR.ASKText, "B0", "OK")
      PutItemID(BAR.ASKText, "B1", "")
      PutItemID(BAR.ASKText, "B2", "")
      PutItemID(BAR.ASKText, "B3", "")
      PutItemID(BAR.ASKText, "B4", "")
      PutItemID(BAR.ASKText, "B5", "")

      PutItemID(BAR.ASKText, "BI", "W")

      BAR.DollarStatus = 0

      Call BAR.ASK()

     End If

    End If

    'Excel
    If BAR.ExcelVerzeichnis = "" Then

    ElseIf Directory.Exists(BAR.ExcelVerzeichnis) = False Then

     'neuer Pfad ->> C:\....
     laufende_nummer = BAR.ExcelVerzeichnis.Length
     alter_pfad = BAR.ExcelVerzeichnis
     BAR.ExcelVerzeichnis = "C:\IBS" & BAR.ExcelVerzeichnis.Substring(2, laufende_nummer - 2)

     If Directory.Exists(BAR.ExcelVerzeichnis) = False Then

      BAR.ASKText = ""
      PutItemID(BAR.ASKText, "T0", "Das Verzeichnis:")
      PutItemID(BAR.ASKText, "T1", BAR.ExcelVerzeichnis)
      PutItemID(BAR.ASKText, "T2", "und|oder")
      PutItemID(BAR.ASKText, "T3", alter_pfad)
      PutItemID(BAR.ASKText, "T4", "fehlt auf dem Datenträger!")
      PutItemID(BAR.ASKText, "T5", "")

      PutItemID(BAR.ASKText, "B0", "OK")
      PutItemID(BAR.ASKText, "B1", "")
      PutItemID(BAR.ASKText, "B2", "")
      PutItemID(BAR.ASKText, "B3", "")
      PutItemID(BAR.ASKText, "B4", "")
      PutItemID(BAR.ASKText, "B5", "")

      PutItemID(BAR.ASKText, "BI", "W")

      BAR.DollarStatus = 0

      Call BAR.ASK()

     End If

    End If

    Dim TMPDIR As String

    ' When TMP is non-empty, BAR.TMPDIR gets it with a backslash appended, so an entry already
    ' ending in a backslash ends up with two. An empty TMP leaves BAR.TMPDIR at its previous
    ' value.
    TMPDIR = iBSStr(GetItemID(DRVOR, "TMP"))

    If TMPDIR = "" Then
    Else
     BAR.TMPDIR = TMPDIR & "\"
    End If

    ' Switches compare the trimmed item with a single letter, and the result for a blank item
    ' differs per key. For ALTGRAD, blank or F gives GRADEINGABEN 1 and any other value gives 0.
    If iBSStr(GetItemID(DRVOR, "ALTGRAD")).Trim = "" Then
     BAR.GRADEINGABEN = 1
    Else
     If iBSStr(GetItemID(DRVOR, "ALTGRAD")).Trim = "F" Then
      BAR.GRADEINGABEN = 1
     Else
      BAR.GRADEINGABEN = 0
     End If
    End If

    ' RTF is on for any non-blank value other than F, so both T and an unexpected letter enable
    ' it.
    If iBSStr(GetItemID(DRVOR, "RTF")).Trim = "" Then
     'Hinweis: das rtf Format ist hier standardisiert
     BAR.RTF_AKTIV = False
    Else
     If iBSStr(GetItemID(DRVOR, "RTF")).Trim = "F" Then
      BAR.RTF_AKTIV = False
     Else
      BAR.RTF_AKTIV = True
     End If

    End If

    ' RTF_CPI keeps its default of 11 unless the entry is greater than zero. The user settings may
    ' override it later.
    If iBSInt(GetItemID(DRVOR, "RTF_CPI")) > 0 Then
     BAR.RTF_CPI = iBSInt(GetItemID(DRVOR, "RTF_CPI")) 'in der Benutzereinstellung überschreibbar
    End If

    ' CB_ZEITSTEMPEL, by contrast, is on only for exactly T; blank and every other value leave it
    ' off.
    If iBSStr(GetItemID(DRVOR, "CB_ZEITSTEMPEL")).Trim = "" Then
     BAR.ZeitStempel = False
    Else
     If iBSStr(GetItemID(DRVOR, "CB_ZEITSTEMPEL")).Trim = "T" Then
      BAR.ZeitStempel = True
     Else
      BAR.ZeitStempel = False
     End If
    End If

    ' CB_ALF_FIRMA blank or T copies auvar.FIRMA. Any other value copies BAR.PR_FIRMA as it stands
    ' at this moment.
    If iBSStr(GetItemID(DRVOR, "CB_ALF_FIRMA")).Trim = "" Then
     BAR.ALF_FNR = auvar.FIRMA
    Else
     If iBSStr(GetItemID(DRVOR, "CB_ALF_FIRMA")).Trim = "T" Then
      BAR.ALF_FNR = auvar.FIRMA
     Else
      BAR.ALF_FNR = BAR.PR_FIRMA
     End If
    End If

   End If

  Catch ex As Exception

   ' Settings assigned before the failure stay in effect, and those not yet reached keep their
   ' previous values.
   Dim neu_fehler As New Fehlermeldung(New StackTrace, ex)
  Finally

   ' This also runs on the early Exit Sub, so both connections are always closed here.
   ODBC_COMMAND.Dispose()
   cnODBC_d.Dispose()
   cnODBC_k.Dispose()

  End Try


 End Sub

 ''' <summary>
 ''' Laden und Prüfen der USER-VARIABLEN, die über die Masken-Programmierung 102010 gepflegt werden.
 ''' </summary>
 ''' <remarks>Die Werte aus der Tabelle Kauserz stehen anschließend global zur Verfügung.</remarks>
 Public Sub LADE_USER()

  ' Loads the current user's settings in order. First it reads the KZ_ADMIN flag from ADUSER on
  ' the DBIBS connection. Then it reads the keyed items in the DATEN column of the user's KAUSERZ
  ' row on KAIBS; these set BAR and GLDLLVar switches, the UI language, font size and colours.
  ' Finally it stores the primary screen size in SCREEN_HOR and SCREEN_VER.
  Dim auvar As New AppVariable

  Dim cnODBC_d As New Odbc.OdbcConnection
  Dim cnODBC_k As New Odbc.OdbcConnection
  Dim OdbcAdapter As New Odbc.OdbcDataAdapter
  Dim d_table As New DataTable
  Dim Adap_Administrator_k As New Odbc.OdbcDataAdapter
  Dim tab_Administrator_k As New DataTable

  Dim ODBC_COMMAND As Odbc.OdbcCommand
  Dim ODBC_COMMAND_Administrator As Odbc.OdbcCommand

  Try
   cnODBC_d.ConnectionString = auvar.cnnStrgDBIBS
   cnODBC_d.Open()

   cnODBC_k.ConnectionString = auvar.cnnStrgKAIBS
   cnODBC_k.Open()
  Catch ex As Exception
   BAR.DollarStatus = -999
  End Try

  ODBC_COMMAND_Administrator = New Odbc.OdbcCommand
  ODBC_COMMAND_Administrator.Parameters.Clear()

  Try

   With ODBC_COMMAND_Administrator
    .Connection = cnODBC_d

    .CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
    .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = auvar.BENUTZER

    .CommandType = CommandType.Text
   End With

   Adap_Administrator_k.SelectCommand = ODBC_COMMAND_Administrator
   tab_Administrator_k.Clear()
   Adap_Administrator_k.Fill(tab_Administrator_k)

   ' ADMINISTRATOR is assigned only when an ADUSER row exists; without one it keeps its previous
   ' value.
   If tab_Administrator_k.Rows.Count > 0 Then
    If iBSBool(tab_Administrator_k.Rows(0).Item("KZ_ADMIN")) = True Then
     auvar.ADMINISTRATOR = True
    Else
     auvar.ADMINISTRATOR = False
    End If
   End If
  Catch ex As Exception
   Dim neu_fehler As New Fehlermeldung(New StackTrace, ex)
  Finally
   ODBC_COMMAND_Administrator.Dispose()
  End Try

  ODBC_COMMAND = New Odbc.OdbcCommand
  ODBC_COMMAND.Parameters.Clear()

  Try
   With ODBC_COMMAND
    .Connection = cnODBC_k
    .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
    .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = auvar.BENUTZER
    .CommandType = CommandType.Text
   End With

   OdbcAdapter.SelectCommand = ODBC_COMMAND

   d_table.Clear()
   OdbcAdapter.Fill(d_table)

   Dim DRVOR As String = ""

   ' Without a KAUSERZ row, or with a DATEN value that cannot be cast to String such as DBNull,
   ' the method returns at once. Every user setting then keeps its previous value, and the screen
   ' size at the end is not read either.
   If d_table.Rows.Count = 0 Then
    Exit Sub
   Else

    Try
     DRVOR = CType(d_table.Rows(0).Item("DATEN"), String)
    Catch ex As Exception
     Exit Sub
    End Try

    ' Each switch compares the trimmed item with T, and the value for a blank item is a per-key
    ' default. CB_AUTO defaults to off; CB_WV, ZEBRA_EIN and TOOLTIP default to on.
    If iBSStr(GetItemID(DRVOR, "CB_AUTO")).Trim = "" Then
     BAR.AutoBenutzer = False
    Else
     If iBSStr(GetItemID(DRVOR, "CB_AUTO")).Trim = "T" Then
      BAR.AutoBenutzer = True
     Else
      BAR.AutoBenutzer = False
     End If
    End If

    If iBSStr(GetItemID(DRVOR, "CB_WV")).Trim = "" Then
     BAR.CB_WV = True
    Else
     If iBSStr(GetItemID(DRVOR, "CB_WV")).Trim = "T" Then
      BAR.CB_WV = True
     Else
      BAR.CB_WV = False
     End If
    End If

    If iBSStr(GetItemID(DRVOR, "ZEBRA_EIN")).Trim = "" Then
     BAR.ZEBRA_EIN = True
    Else
     If iBSStr(GetItemID(DRVOR, "ZEBRA_EIN")).Trim = "T" Then
      BAR.ZEBRA_EIN = True
     Else
      BAR.ZEBRA_EIN = False
     End If
    End If

    If iBSStr(GetItemID(DRVOR, "TOOLTIP")).Trim = "" Then
     BAR.TOOLTIP_EIN = True
    Else
     If iBSStr(GetItemID(DRVOR, "TOOLTIP")).Trim = "T" Then
      BAR.TOOLTIP_EIN = True
     Else
      BAR.TOOLTIP_EIN = False
     End If
    End If

    ' A TT_DELAY of 0 is replaced by 500. Any other number, negative ones included, is taken as
    ' is.
    If iBSInt(GetItemID(DRVOR, "TT_DELAY")) = 0 Then
     'Sonstkeine Wartung möglich ---- zu spät erst das Programm greift die UserDaten erst nach dem Starten des Programms.
     'Umbau erForderlich
     BAR.TT_DELAY = 500

    Else
     BAR.TT_DELAY = iBSInt(GetItemID(DRVOR, "TT_DELAY"))
    End If

    ' SS_ZELLE blank gives 3, and the range check below also resets any value outside 1 to 10 to
    ' 3. For example, both 15 and 0 end up as 3.
    If iBSStr(GetItemID(DRVOR, "SS_ZELLE")).Trim = "" Then
     BAR.ActiveCellBorderThickness = 3
    Else
     BAR.ActiveCellBorderThickness = iBSInt(GetItemID(DRVOR, "SS_ZELLE"))
    End If

    If BAR.ActiveCellBorderThickness < 1 Or BAR.ActiveCellBorderThickness > 10 Then
     BAR.ActiveCellBorderThickness = 3
    End If

    ' FRANZ set to T selects language F; anything else selects D. iBSTranslateInit receives
    ' auvar.Sprache, so it must be called after this choice.
    If iBSStr(GetItemID(DRVOR, "FRANZ")).Trim = "" Then
     auvar.Sprache = "D"
    Else
     If iBSStr(GetItemID(DRVOR, "FRANZ")).Trim = "T" Then
      auvar.Sprache = "F"
     Else
      auvar.Sprache = "D"
     End If
    End If

    'Hier wird die sprache eingesetzt
    iBSTranslateInit(auvar.Sprache)


    ' PDF blank or T turns GLDLLVar.VoreinPDF on. CB_SUZEI and SUEIN below are on only for exactly
    ' T.
    If iBSStr(GetItemID(DRVOR, "PDF")).Trim = "" Then
     GLDLLVar.VoreinPDF = True
    Else
     If iBSStr(GetItemID(DRVOR, "PDF")).Trim = "T" Then
      GLDLLVar.VoreinPDF = True
     Else
      GLDLLVar.VoreinPDF = False
     End If
    End If

    If iBSStr(GetItemID(DRVOR, "CB_SUZEI")).Trim = "" Then
     GLDLLVar.SuchzeileInGrid = False

    Else
     If iBSStr(GetItemID(DRVOR, "CB_SUZEI")).Trim = "T" Then
      GLDLLVar.SuchzeileInGrid = True
     Else
      GLDLLVar.SuchzeileInGrid = False
     End If
    End If

    'Suche während der Eingabe
    If iBSStr(GetItemID(DRVOR, "SUEIN")).Trim = "" Then
     BAR.SUEIN_AKTIV = False

    Else
     If iBSStr(GetItemID(DRVOR, "SUEIN")).Trim = "T" Then
      BAR.SUEIN_AKTIV = True

     Else
      BAR.SUEIN_AKTIV = False
     End If
    End If

    ' SUEIN_AB blank gives 2. Any other item is converted with iBSInt without a range check.
    If iBSStr(GetItemID(DRVOR, "SUEIN_AB")).Trim = "" Then
     BAR.SUEIN_AB = 2
    Else

     BAR.SUEIN_AB = iBSInt(GetItemID(DRVOR, "SUEIN_AB"))

    End If

    ' Only the sizes 6 to 9 are accepted; blank or any other value, such as 10 or 8.5, gives 8.
    ' PALAB uses this size for label and check box fonts.
    If iBSStr(GetItemID(DRVOR, "Punktanzahl")).Trim = "" Then
     BAR.PunktAnzahl = 8
    Else
     If iBSStr(GetItemID(DRVOR, "Punktanzahl")).Trim = "6" Then
      BAR.PunktAnzahl = 6
     ElseIf iBSStr(GetItemID(DRVOR, "Punktanzahl")).Trim = "7" Then
      BAR.PunktAnzahl = 7
     ElseIf iBSStr(GetItemID(DRVOR, "Punktanzahl")).Trim = "8" Then
      BAR.PunktAnzahl = 8
     ElseIf iBSStr(GetItemID(DRVOR, "Punktanzahl")).Trim = "9" Then
      BAR.PunktAnzahl = 9
     Else
      BAR.PunktAnzahl = 8
     End If
    End If

    If iBSStr(GetItemID(DRVOR, "Punktanzahlbold")).Trim = "" Then
     BAR.PunktAnzahlBold = False
    Else
     If iBSStr(GetItemID(DRVOR, "Punktanzahlbold")).Trim = "T" Then
      BAR.PunktAnzahlBold = True
     Else
      BAR.PunktAnzahlBold = False
     End If
    End If

    If iBSStr(GetItemID(DRVOR, "WORD")).Trim = "" Then
     BAR.WORD_Aufruf = True
    Else
     If iBSStr(GetItemID(DRVOR, "WORD")).Trim = "T" Then
      BAR.WORD_Aufruf = True
     Else
      BAR.WORD_Aufruf = False
     End If
    End If

    ' WORD_Aufruf is set to False here regardless of the WORD item parsed just above, so that item
    ' has no effect on the result.
    BAR.WORD_Aufruf = False

    ' PDF_Anzeige tries this user viewer before the global PDFVIEWER.
    BAR.PDFVIEWER_USER = iBSStr(GetItemID(DRVOR, "PDFVIEWER_USER")).Trim

    ' Whether the stored colours are used depends on the key text FARBE_AKT_VR appearing anywhere
    ' in DATEN. Without it, only the two status colours get fixed RGB defaults. Every other colour
    ' field, as well as UPB_WiN, keeps its previous value.
    Dim testi As Integer = DRVOR.IndexOf("FARBE_AKT_VR")

    If testi = -1 Then
     BAR.STATUS_FARBE_V = Drawing.Color.FromArgb(255, CType(0, Byte), CType(64, Byte), CType(128, Byte))
     BAR.STATUS_FARBE_H = Drawing.Color.FromArgb(255, CType(192, Byte), CType(192, Byte), CType(192, Byte))

    Else

     ' Each colour is opaque (alpha 255) and built from three items whose keys end in R, G and B.
     ' Color.FromArgb throws for a component outside 0 to 255, which skips all later assignments
     ' and lands in the Catch.
     BAR.FARBE_AKT_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_AKT_VR")), iBSInt(GetItemID(DRVOR, "FARBE_AKT_VG")), iBSInt(GetItemID(DRVOR, "FARBE_AKT_VB")))
     BAR.FARBE_AKT_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_AKT_HR")), iBSInt(GetItemID(DRVOR, "FARBE_AKT_HG")), iBSInt(GetItemID(DRVOR, "FARBE_AKT_HB")))
     BAR.FARBE_ANZ_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_ANZ_VR")), iBSInt(GetItemID(DRVOR, "FARBE_ANZ_VG")), iBSInt(GetItemID(DRVOR, "FARBE_ANZ_VB")))
     BAR.FARBE_ANZ_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_ANZ_HR")), iBSInt(GetItemID(DRVOR, "FARBE_ANZ_HG")), iBSInt(GetItemID(DRVOR, "FARBE_ANZ_HB")))
     BAR.FARBE_WIF_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_WIF_VR")), iBSInt(GetItemID(DRVOR, "FARBE_WIF_VG")), iBSInt(GetItemID(DRVOR, "FARBE_WIF_VB")))
     BAR.FARBE_WIF_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_WIF_HR")), iBSInt(GetItemID(DRVOR, "FARBE_WIF_HG")), iBSInt(GetItemID(DRVOR, "FARBE_WIF_HB")))
     BAR.FARBE_PRO_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_PRO_VR")), iBSInt(GetItemID(DRVOR, "FARBE_PRO_VG")), iBSInt(GetItemID(DRVOR, "FARBE_PRO_VB")))
     BAR.FARBE_PRO_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_PRO_HR")), iBSInt(GetItemID(DRVOR, "FARBE_PRO_HG")), iBSInt(GetItemID(DRVOR, "FARBE_PRO_HB")))
     BAR.FARBE_NOTIZ_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_NOTIZ_VR")), iBSInt(GetItemID(DRVOR, "FARBE_NOTIZ_VG")), iBSInt(GetItemID(DRVOR, "FARBE_NOTIZ_VB")))
     BAR.FARBE_NOTIZ_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_NOTIZ_HR")), iBSInt(GetItemID(DRVOR, "FARBE_NOTIZ_HG")), iBSInt(GetItemID(DRVOR, "FARBE_NOTIZ_HB")))
     BAR.FARBE_HIL_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_HIL_VR")), iBSInt(GetItemID(DRVOR, "FARBE_HIL_VG")), iBSInt(GetItemID(DRVOR, "FARBE_HIL_VB")))
     BAR.FARBE_HIL_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_HIL_HR")), iBSInt(GetItemID(DRVOR, "FARBE_HIL_HG")), iBSInt(GetItemID(DRVOR, "FARBE_HIL_HB")))
     BAR.FARBE_HIR_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_HIR_VR")), iBSInt(GetItemID(DRVOR, "FARBE_HIR_VG")), iBSInt(GetItemID(DRVOR, "FARBE_HIR_VB")))
     BAR.FARBE_HIR_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_HIR_HR")), iBSInt(GetItemID(DRVOR, "FARBE_HIR_HG")), iBSInt(GetItemID(DRVOR, "FARBE_HIR_HB")))
     BAR.FARBE_HIG_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_HIG_VR")), iBSInt(GetItemID(DRVOR, "FARBE_HIG_VG")), iBSInt(GetItemID(DRVOR, "FARBE_HIG_VB")))
     BAR.FARBE_HIG_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_HIG_HR")), iBSInt(GetItemID(DRVOR, "FARBE_HIG_HG")), iBSInt(GetItemID(DRVOR, "FARBE_HIG_HB")))
     BAR.FARBE_HIS_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_HIS_VR")), iBSInt(GetItemID(DRVOR, "FARBE_HIS_VG")), iBSInt(GetItemID(DRVOR, "FARBE_HIS_VB")))
     BAR.FARBE_HIS_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "FARBE_HIS_HR")), iBSInt(GetItemID(DRVOR, "FARBE_HIS_HG")), iBSInt(GetItemID(DRVOR, "FARBE_HIS_HB")))

     BAR.POANZ_FARBE_V1 = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "POANZ_FARBE_V1R")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_V1G")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_V1B")))
     BAR.POANZ_FARBE_H1 = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "POANZ_FARBE_H1R")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_H1G")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_H1B")))

     BAR.POANZ_FARBE_V2 = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "POANZ_FARBE_V2R")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_V2G")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_V2B")))
     BAR.POANZ_FARBE_H2 = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "POANZ_FARBE_H2R")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_H2G")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_H2B")))

     BAR.POANZ_FARBE_V3 = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "POANZ_FARBE_V3R")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_V3G")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_V3B")))
     BAR.POANZ_FARBE_H3 = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "POANZ_FARBE_H3R")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_H3G")), iBSInt(GetItemID(DRVOR, "POANZ_FARBE_H3B")))

     BAR.EKANZ_FARBE_V1 = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_V1R")), iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_V1G")), iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_V1B")))
     BAR.EKANZ_FARBE_H1 = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_H1R")), iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_H1G")), iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_H1B")))
     BAR.EKANZ_FARBE_V2 = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_V2R")), iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_V2G")), iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_V2B")))
     BAR.EKANZ_FARBE_H2 = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_H2R")), iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_H2G")), iBSInt(GetItemID(DRVOR, "EKANZ_FARBE_H2B")))

     ' The TLANZ fields are read from keys with the suffixes V1 and H1, although the field names
     ' carry no number.
     BAR.TLANZ_FARBE_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "TLANZ_FARBE_V1R")), iBSInt(GetItemID(DRVOR, "TLANZ_FARBE_V1G")), iBSInt(GetItemID(DRVOR, "TLANZ_FARBE_V1B")))
     BAR.TLANZ_FARBE_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "TLANZ_FARBE_H1R")), iBSInt(GetItemID(DRVOR, "TLANZ_FARBE_H1G")), iBSInt(GetItemID(DRVOR, "TLANZ_FARBE_H1B")))

     BAR.AKT_ZEILE_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "AKT_ZEILE_VR")), iBSInt(GetItemID(DRVOR, "AKT_ZEILE_VG")), iBSInt(GetItemID(DRVOR, "AKT_ZEILE_VB")))
     BAR.AKT_ZEILE_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "AKT_ZEILE_HR")), iBSInt(GetItemID(DRVOR, "AKT_ZEILE_HG")), iBSInt(GetItemID(DRVOR, "AKT_ZEILE_HB")))

     BAR.F7_FARBE_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "F7_FARBE_VR")), iBSInt(GetItemID(DRVOR, "F7_FARBE_VG")), iBSInt(GetItemID(DRVOR, "F7_FARBE_VB")))
     BAR.F7_FARBE_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "F7_FARBE_HR")), iBSInt(GetItemID(DRVOR, "F7_FARBE_HG")), iBSInt(GetItemID(DRVOR, "F7_FARBE_HB")))

     BAR.F8_FARBE_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "F8_FARBE_VR")), iBSInt(GetItemID(DRVOR, "F8_FARBE_VG")), iBSInt(GetItemID(DRVOR, "F8_FARBE_VB")))
     BAR.F8_FARBE_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "F8_FARBE_HR")), iBSInt(GetItemID(DRVOR, "F8_FARBE_HG")), iBSInt(GetItemID(DRVOR, "F8_FARBE_HB")))

     BAR.F12_FARBE_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "F12_FARBE_VR")), iBSInt(GetItemID(DRVOR, "F12_FARBE_VG")), iBSInt(GetItemID(DRVOR, "F12_FARBE_VB")))
     BAR.F12_FARBE_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "F12_FARBE_HR")), iBSInt(GetItemID(DRVOR, "F12_FARBE_HG")), iBSInt(GetItemID(DRVOR, "F12_FARBE_HB")))

     BAR.STATUS_FARBE_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "STATUS_FARBE_VR")), iBSInt(GetItemID(DRVOR, "STATUS_FARBE_VG")), iBSInt(GetItemID(DRVOR, "STATUS_FARBE_VB")))
     BAR.STATUS_FARBE_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "STATUS_FARBE_HR")), iBSInt(GetItemID(DRVOR, "STATUS_FARBE_HG")), iBSInt(GetItemID(DRVOR, "STATUS_FARBE_HB")))

     ' SAANZ colours are replaced only when the background red and green are not both 0. With HR
     ' 0, HG 0 and HB 255, for example, both SAANZ fields keep their previous values.
     If iBSInt(GetItemID(DRVOR, "SAANZ_FARBE_HR")) = 0 And iBSInt(GetItemID(DRVOR, "SAANZ_FARBE_HG")) = 0 Then

     Else
      BAR.SAANZ_FARBE_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "SAANZ_FARBE_VR")), iBSInt(GetItemID(DRVOR, "SAANZ_FARBE_VG")), iBSInt(GetItemID(DRVOR, "SAANZ_FARBE_VB")))
      BAR.SAANZ_FARBE_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "SAANZ_FARBE_HR")), iBSInt(GetItemID(DRVOR, "SAANZ_FARBE_HG")), iBSInt(GetItemID(DRVOR, "SAANZ_FARBE_HB")))
     End If

     ' UPB_WIN is parsed inside the colour branch, so it is read only when FARBE_AKT_VR is
     ' present; blank or T turns it on.
     If iBSStr(GetItemID(DRVOR, "UPB_WIN")).Trim = "" Then
      BAR.UPB_WiN = True
     Else
      If iBSStr(GetItemID(DRVOR, "UPB_WIN")).Trim = "T" Then
       BAR.UPB_WiN = True
      Else
       BAR.UPB_WiN = False
      End If
     End If

     BAR.UPB_FARBE_V = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "UPB_FARBE_VR")), iBSInt(GetItemID(DRVOR, "UPB_FARBE_VG")), iBSInt(GetItemID(DRVOR, "UPB_FARBE_VB")))
     BAR.UPB_FARBE_H = Drawing.Color.FromArgb(255, iBSInt(GetItemID(DRVOR, "UPB_FARBE_HR")), iBSInt(GetItemID(DRVOR, "UPB_FARBE_HG")), iBSInt(GetItemID(DRVOR, "UPB_FARBE_HB")))

    End If

   End If

  Catch ex As Exception
   Dim neu_fehler As New Fehlermeldung(New StackTrace, ex)
  Finally
   ODBC_COMMAND.Dispose()
   cnODBC_d.Dispose()
   cnODBC_k.Dispose()
  End Try

  ' Only the primary screen's bounds are stored. This step runs after a caught error, but not
  ' after the early returns above.
  For Each Sc As System.Windows.Forms.Screen In System.Windows.Forms.Screen.AllScreens
   If Sc.Primary Then
    BAR.SCREEN_HOR = Sc.Bounds.Width
    BAR.SCREEN_VER = Sc.Bounds.Height
   End If
  Next

 End Sub

 ''' <summary>
 ''' Aufruf der Informationsmaske mit der MsgBox
 ''' </summary>
 Public Sub ASK()

  ' Shows ASKMESS modally: ShowDialog blocks until the user closes the form, which is then
  ' disposed. Every caller in this module fills BAR.ASKText and sets DollarStatus to 0 before
  ' calling.
  Dim sc As New ASKMESS

  sc.ShowDialog()

  sc.Dispose()

 End Sub

 ''' <summary>
 ''' Sets solid row and cell borders in BAR.FARBE_HIG_H and centres cell text vertically. For each
 ''' band, normal rows get Z1 and alternate rows get Z2, with the V colour as foreground and the H
 ''' colour as background. Only bands present at the time of the call are coloured, so the grid's
 ''' layout must already have its bands. Errors go to Fehlermeldung.
 ''' </summary>
 Public Sub iBSuGrid_InitFarben(ByRef puGrid As iBSuGrid, ByVal Z1V As Color, ByVal Z1H As Color, ByVal Z2V As Color, ByVal Z2H As Color)

  Try
   With puGrid
    .DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
    .DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid

    .DisplayLayout.Override.RowAppearance.BorderColor = FARBE_HIG_H
    .DisplayLayout.Override.CellAppearance.BorderColor = FARBE_HIG_H

    .DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

    Dim ube As Infragistics.Win.UltraWinGrid.BandEnumerator = puGrid.DisplayLayout.Bands.GetEnumerator()
    While ube.MoveNext()
     Dim ub As Infragistics.Win.UltraWinGrid.UltraGridBand = ube.Current

     With ub.Override

      .RowAppearance.BackColor = Z1H
      .RowAppearance.ForeColor = Z1V

      .RowAlternateAppearance.BackColor = Z2H
      .RowAlternateAppearance.ForeColor = Z2V

     End With

    End While

   End With

  Catch ex As Exception
   Dim neu_fehler As New Fehlermeldung(New StackTrace, ex)
  End Try
 End Sub

 ''' <summary>
 ''' Returns the units of measure with FIRMA 0 from GLME, ordered by ME. Three extra columns are
 ''' added: ME__ and BEZ_ hold trimmed copies of ME and TEXT, and KZME holds KZ_ME converted by
 ''' iBSInt. KZME is a String column, so that number is stored as text. On any error the function
 ''' returns Nothing, so callers must check for it.
 ''' </summary>
 Public Function Lese_Mengeneinheiten() As DataTable

  Dim auvar As New AppVariable

  Dim cnODBC_d As New Odbc.OdbcConnection
  Dim ODBC_COMMAND As Odbc.OdbcCommand

  Try
   cnODBC_d.ConnectionString = auvar.cnnStrgDBIBS
   ' A failed Open only sets DollarStatus to -999. The adapter's Fill then tries the connection
   ' itself, and if that fails too, the function returns Nothing.
   cnODBC_d.Open()
  Catch ex As Exception
   BAR.DollarStatus = -999
  End Try

  ODBC_COMMAND = New Odbc.OdbcCommand

  Try
   With ODBC_COMMAND
    .Connection = cnODBC_d
    .CommandType = CommandType.Text
    .CommandText = "SELECT ME,TEXT,KZ_ME FROM GLME WHERE FIRMA = 0 order by ME"
    Dim table As New DataTable
    Dim adap As New Odbc.OdbcDataAdapter
    adap.SelectCommand = ODBC_COMMAND
    adap.Fill(table)
    table.Columns.Add("ME__", GetType(String))
    table.Columns.Add("BEZ_", GetType(String))
    table.Columns.Add("KZME", GetType(String))

    For ilauf As Integer = 0 To table.Rows.Count - 1
     With table.Rows(ilauf)

      .Item("ME__") = iBSStr(table.Rows(ilauf).Item("ME")).Trim
      .Item("BEZ_") = iBSStr(table.Rows(ilauf).Item("TEXT")).Trim
      .Item("KZME") = iBSInt(table.Rows(ilauf).Item("KZ_ME"))

     End With
    Next

    ' Returning inside Try still runs Finally, which disposes the command and connection. The
    ' filled table is detached from them and stays usable.
    Return table

   End With
  Catch ex As Exception
   Dim neu_fehler As New Fehlermeldung(New StackTrace, ex)
   Return Nothing
  Finally
   ODBC_COMMAND.Dispose()
   cnODBC_d.Dispose()
  End Try


 End Function

 Public Sub RECHNER()
  ' Starts the program by file name alone; an exception from Process.Start is not caught here, nor
  ' in EDITOR below.
  Call System.Diagnostics.Process.Start("calc.exe")
 End Sub

 Public Sub EDITOR()
  Call System.Diagnostics.Process.Start("notepad.exe")
 End Sub

 ''' <summary>
 ''' Ergänzt: die führende '0' am Anfang wenn kleiner als 10
 ''' </summary>
 Public Function DateToWeek(ByVal dDate As Date) As String

  ' Returns year and ISO week as one string, YYYYWW. CalendarWeek(1, year) gives the Monday that
  ' starts week 1 of the date's year and of the next year. A date on or after the latter belongs
  ' to week 01 of the next year.
  Dim StartDate As Date = CalendarWeek(1, dDate.Year) 'Anfang erste Woche
  Dim StartDateNext As Date = CalendarWeek(1, dDate.Year + 1) 'Anfang nächste Jahr

  ' letzte Woche des Gesuchten Jahres
  If dDate >= StartDateNext Then
   Return (dDate.Year + 1) & "01"
  End If


  ' A date before week 1's Monday belongs to the last week of the previous year. DatePart is
  ' therefore asked for the week of the 28th of December of that year, which in ISO numbering
  ' always lies in the year's last week.
  If dDate < StartDate Then
   Return (dDate.Year - 1) & DatePart(DateInterval.WeekOfYear, New Date(dDate.Year - 1, 12, 28), FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
  End If

  ' Otherwise the week is the number of whole weeks since the start Monday plus one, padded to two
  ' digits. A date 17 days after that Monday gives 17 \ 7 + 1 = 3, so the result is the year
  ' followed by 03.
  Return dDate.Year & Format(dDate.Subtract(StartDate).Days \ 7 + 1, "00")

 End Function

 ''' <summary>
 ''' Gibt das Datum des ersten Tages der angegebenen Woche zurück
 ''' </summary>
 Public Function CalendarWeek(ByVal nWeek As Integer, ByVal nYear As Integer) As Date

  ' The fourth of January always falls in ISO week 1, so the Monday of its week is the first day
  ' of week 1.
  Dim oDate As Date = New Date(nYear, 1, 4)

  ' Maps DayOfWeek to 1 for Monday through 7 for Sunday. Sunday is 0, so (0 + 6) Mod 7 + 1 = 7;
  ' Thursday is 4, so (4 + 6) Mod 7 + 1 = 4.
  Dim nDay As Integer = ((CInt(oDate.DayOfWeek) + 6) Mod 7) + 1

  ' Steps back nDay - 1 days to that Monday (3 days for a Thursday), then forward (nWeek - 1) * 7
  ' days, so nWeek 1 returns the Monday itself.
  Return oDate.AddDays(1 - nDay).AddDays((nWeek - 1) * 7)

 End Function

 ''' <summary>
 ''' With _art A, opens the PDF in a viewer. With K, force-closes the configured viewer and the
 ''' Acrobat processes; with any other value, it closes only the Acrobat processes. The viewer is
 ''' chosen in this order: BAR.PDFVIEWER_USER from LADE_USER, then BAR.PDFVIEWER from LADE_GLOBAL,
 ''' then Acrobat.exe and AcroRd32.exe by bare name. A configured viewer file that no longer exists
 ''' is reported, and Acrobat.exe is used instead.
 ''' </summary>
 Public Sub PDF_Anzeige(_art As String, _pdf As String)
  Try
   'Zusammsetzen des Strings mit 4 Doublequotes
   Dim addz As String = Chr(34)

   'Umschreiben falls notwendig mit .pdf, ansonsten nichts anhängen
   Dim s1 As New StringBuilder

   ' The name is prepared as one command-line argument. All double quotes are removed, the name is
   ' wrapped in a new pair, and .PDF is appended when .pdf occurs nowhere in it in any case.
   ' Example: C:\a\b becomes "C:\a\b.PDF" in quotes, while C:\a\b.Pdf keeps its name; a folder
   ' name containing .pdf also suppresses the extension.
   s1.Append(_pdf)
   s1.Replace(addz, "")
   If s1.ToString.ToLower.IndexOf(".pdf") >= 0 Then
    _pdf = addz & s1.ToString & addz
   Else
    _pdf = addz & s1.ToString & ".PDF" & addz
   End If


  Catch ex As Exception

  End Try


  If _art = "A" Then 'PDF Anzeigen
   'Erst User_Viewer, dann AllgemeinSetting, dann Standard, dann neueste Version;

   If BAR.PDFVIEWER_USER <> "" Then
    If File.Exists(BAR.PDFVIEWER_USER) = True Then
     Try
      ' If the user's viewer fails to start, Acrobat.exe is tried before the error is recorded.
      Call System.Diagnostics.Process.Start(BAR.PDFVIEWER_USER, _pdf)
     Catch ex As Exception
      Try
       Call System.Diagnostics.Process.Start("Acrobat.exe", _pdf)
      Catch ex2 As Exception
       Dim neu_fehler As New Fehlermeldung(New StackTrace, ex2)
      End Try
     End Try

    Else

     BAR.ASKText = ""
     PutItemID(BAR.ASKText, "T0", "Das in den Benutzereinstellungen eingegebene Anzeigeprogramm ist nicht (mehr) vorhanden!")
     PutItemID(BAR.ASKText, "T1", "Anzeigeprogramm=" & BAR.PDFVIEWER_USER)
     PutItemID(BAR.ASKText, "T2", "Es wird stattdessen das Standardprogramm (=Acrobat.exe) verwendet!")
     PutItemID(BAR.ASKText, "T3", "")
     PutItemID(BAR.ASKText, "T4", "")
     PutItemID(BAR.ASKText, "T5", "")

     PutItemID(BAR.ASKText, "B0", "OK")
     PutItemID(BAR.ASKText, "B1", "")
     PutItemID(BAR.ASKText, "B2", "")
     PutItemID(BAR.ASKText, "B3", "")
     PutItemID(BAR.ASKText, "B4", "")
     PutItemID(BAR.ASKText, "B5", "")

     PutItemID(BAR.ASKText, "BI", "!")

     BAR.DollarStatus = 0

     Call BAR.ASK()

     Try
      Call System.Diagnostics.Process.Start("Acrobat.exe", _pdf)
     Catch ex As Exception
      Dim neu_fehler As New Fehlermeldung(New StackTrace, ex)
     End Try

    End If
   Else

    If BAR.PDFVIEWER <> "" Then
     If File.Exists(BAR.PDFVIEWER) = True Then
      Try
       Call System.Diagnostics.Process.Start(BAR.PDFVIEWER, _pdf)
      Catch ex As Exception
       Try
        Call System.Diagnostics.Process.Start("Acrobat.exe", _pdf)
       Catch ex2 As Exception
        Dim neu_fehler As New Fehlermeldung(New StackTrace, ex2)
       End Try
      End Try
     Else

      BAR.ASKText = ""
      PutItemID(BAR.ASKText, "T0", "Das in den Globaldaten eingegebene Anzeigeprogramm ist nicht (mehr) vorhanden!")
      PutItemID(BAR.ASKText, "T1", "Anzeigeprogramm=" & BAR.PDFVIEWER)
      PutItemID(BAR.ASKText, "T2", "Es wird stattdessen das Standardprogramm (=Acrobat.exe) verwendet!")
      PutItemID(BAR.ASKText, "T3", "")
      PutItemID(BAR.ASKText, "T4", "")
      PutItemID(BAR.ASKText, "T5", "")

      PutItemID(BAR.ASKText, "B0", "OK")
      PutItemID(BAR.ASKText, "B1", "")
      PutItemID(BAR.ASKText, "B2", "")
      PutItemID(BAR.ASKText, "B3", "")
      PutItemID(BAR.ASKText, "B4", "")
      PutItemID(BAR.ASKText, "B5", "")

      PutItemID(BAR.ASKText, "BI", "!")

      BAR.DollarStatus = 0

      Call BAR.ASK()

      Try
       Call System.Diagnostics.Process.Start("Acrobat.exe", _pdf)
      Catch ex As Exception
       Dim neu_fehler As New Fehlermeldung(New StackTrace, ex)
      End Try

     End If
    Else
     ' Without any configured viewer, Acrobat.exe is tried first and AcroRd32.exe second. Only
     ' when both fail is the user told to use the preview output instead.
     Try

      Call System.Diagnostics.Process.Start("Acrobat.exe", _pdf)

     Catch ex As Exception
      Try
       Call System.Diagnostics.Process.Start("AcroRd32.exe", _pdf)

      Catch ex2 As Exception
       BAR.ASKText = ""
       PutItemID(BAR.ASKText, "T0", "Das PDF Standardanzeigeprogramm (Acrobat.exe oder AcroRd32.exe) wurde nicht gefunden!")
       PutItemID(BAR.ASKText, "T1", "Anzeigeprogramm=Acrobat.exe|AcroRd32.exe")
       PutItemID(BAR.ASKText, "T2", "Verwenden Sie bitte stattdessen die Ausgabeart 'Vorschau'!")
       PutItemID(BAR.ASKText, "T3", "")
       PutItemID(BAR.ASKText, "T4", "")
       PutItemID(BAR.ASKText, "T5", "")

       PutItemID(BAR.ASKText, "B0", "OK")
       PutItemID(BAR.ASKText, "B1", "")
       PutItemID(BAR.ASKText, "B2", "")
       PutItemID(BAR.ASKText, "B3", "")
       PutItemID(BAR.ASKText, "B4", "")
       PutItemID(BAR.ASKText, "B5", "")

       PutItemID(BAR.ASKText, "BI", "!")

       BAR.DollarStatus = 0

       Call BAR.ASK()

      End Try
     End Try

    End If


   End If
  ElseIf _art = "K" Then
   ' The K branch takes the program name from the user viewer path if one is set, otherwise from
   ' the global PDFVIEWER.
   If BAR.PDFVIEWER_USER <> "" Then


    ' ProgrammName
    Dim an_P As String = ""

    ' Scans backwards to the last backslash, then collects the characters after it up to the first
    ' dot, so C:\Tools\View.exe yields View. The outer loop stops at that backslash. A path
    ' without a backslash, or an empty one, leaves an_P empty, so the first taskkill targets the
    ' name .exe.
    For ilauf_back As Integer = BAR.PDFVIEWER_USER.Length - 1 To 0 Step -1
     If BAR.PDFVIEWER_USER.Substring(ilauf_back, 1) = "\" Then
      Dim exit_for As Boolean = False
      For ilauf As Integer = ilauf_back + 1 To BAR.PDFVIEWER_USER.Length - 1
       Try
        If BAR.PDFVIEWER_USER.Substring(ilauf, 1) = "." Then
         exit_for = True
         Exit For
        End If
       Catch ex As Exception
       End Try
       If an_P = "" Then
        an_P = BAR.PDFVIEWER_USER.Substring(ilauf, 1)
       Else
        an_P = an_P & BAR.PDFVIEWER_USER.Substring(ilauf, 1)
       End If
      Next
      exit_for = True
      If exit_for = True Then
       Exit For
      End If
     End If
    Next

    ' taskkill /F ends every process with the given image name, not only ones started from here.
    ' Shell returns without waiting, so these processes may still be running when this method
    ' returns.
    Try

     'taskkill /F /IM acrord32.exe und taskkill /F /IM acrobat.exe
     Call Shell("taskkill /F /IM """ & an_P & ".exe""", AppWinStyle.MinimizedFocus)
     Call Shell("taskkill /F /IM acrord32.exe", AppWinStyle.MinimizedFocus)
     Call Shell("taskkill /F /IM acrobat.exe", AppWinStyle.MinimizedFocus)

    Catch ex As Exception
    End Try

   Else


    ' ProgrammName
    Dim an_P As String = ""

    ' Same name extraction as above, applied to the global viewer path.
    For ilauf_back As Integer = BAR.PDFVIEWER.Length - 1 To 0 Step -1
     If BAR.PDFVIEWER.Substring(ilauf_back, 1) = "\" Then
      Dim exit_for As Boolean = False
      For ilauf As Integer = ilauf_back + 1 To BAR.PDFVIEWER.Length - 1
       Try
        If BAR.PDFVIEWER.Substring(ilauf, 1) = "." Then
         exit_for = True
         Exit For
        End If
       Catch ex As Exception
       End Try
       If an_P = "" Then
        an_P = BAR.PDFVIEWER.Substring(ilauf, 1)
       Else
        an_P = an_P & BAR.PDFVIEWER.Substring(ilauf, 1)
       End If
      Next
      exit_for = True
      If exit_for = True Then
       Exit For
      End If
     End If
    Next

    Try

     'taskkill /F /IM acrord32.exe und taskkill /F /IM acrobat.exe
     Call Shell("taskkill /F /IM """ & an_P & ".exe""", AppWinStyle.MinimizedFocus)
     Call Shell("taskkill /F /IM acrord32.exe", AppWinStyle.MinimizedFocus)
     Call Shell("taskkill /F /IM acrobat.exe", AppWinStyle.MinimizedFocus)

    Catch ex As Exception
    End Try

   End If
  Else

   ' For any _art other than A or K, only acrord32.exe and acrobat.exe processes are ended, and
   ' the prepared file name is not used.
   Try
    'taskkill /F /IM acrord32.exe und taskkill /F /IM acrobat.exe
    Call Shell("taskkill /F /IM acrord32.exe", AppWinStyle.MinimizedFocus)
    Call Shell("taskkill /F /IM acrobat.exe", AppWinStyle.MinimizedFocus)

   Catch ex As Exception
   End Try

  End If

 End Sub

 ''' <summary>
 ''' Opens a connection of the program's own: "PGMKAIBS" to KAIBS, any other name to DBIBS.
 ''' </summary>
 Public Function BAR_Connect(ByVal ue_Verbindung As String) As Odbc.OdbcConnection
  ' The name is compared after ToUpper, so pgmkaibs also selects KAIBS, and a Nothing name throws.
  ' Open is not wrapped in a Try, so connection errors reach the caller, who owns the returned
  ' open connection and must dispose it.
  Dim cnn As New Odbc.OdbcConnection(If(ue_Verbindung.ToUpper = "PGMKAIBS", AppVariable.cnnStrgKAIBS, AppVariable.cnnStrgDBIBS))
  cnn.Open()
  Return cnn
 End Function

End Module
