' Copies the text lines stored under one invoice number to a new invoice number, and prepares what
' a form needs for that copy. It also loads the document ranges the current user may pick,
' computes the next invoice number of a range, clears the collective marker on the source header
' and loads the document-type labels. The data adapters and tables (daKABRDA/dtKABRDA,
' daKABRKO/dtKABRKO, daKASBKR/dtKASBKR, daKAVOR/dtKAVOR) are class fields shared by these methods.
' Each method points the adapter at a fresh parameterised SELECT before filling its table.
' Database errors are shown through Fehlermeldung, after which the method usually returns early.
Imports iBS
Imports iBS.XTNDConnect4
Imports System
Imports Microsoft.VisualBasic
Imports Aloaha_ZUGFeRD
Imports GL

Partial Public Class KAL380
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ' KAVOR

  ' KASBKR

  ' KABRKO

  ' KABRDA

#Region "Locals"
  ''' <summary>
  ''' Reads every KABRDA line of type "R" for invoice _qrn and appends a copy of each under invoice
  ''' _zrn, year _jahr and range _bkr. Text and date may be replaced along the way; if no source
  ''' lines exist, nothing is written.
  ''' </summary>
  Private Sub L_KOMO_DA(_qrn As String, _zrn As String, _jahr As Integer, _bkr As Integer)

    Dim cmdIntern As New Odbc.OdbcCommand

    Try
      With cmdIntern
        .Parameters.Clear()
        .Connection = cnnPGMKAIBS
        .CommandText = "SELECT * " &
                     "FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
        .Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"
        .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _qrn
        .CommandType = CommandType.Text
        daKABRDA.SelectCommand = cmdIntern
        ' A new table replaces the one from any earlier call, so only the lines of _qrn are held
        ' while copying.
        dtKABRDA = New DataTable
        daKABRDA.Fill(dtKABRDA)
        If (dtKABRDA.Rows.Count = 0) Then
          Exit Sub
        End If
      End With
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace(ex, True)
      Dim fm As New Fehlermeldung(st, ex)
      Exit Sub
    Finally
      If cmdIntern IsNot Nothing Then
        cmdIntern.Dispose()
      End If
    End Try

    ' The upper bound is evaluated once, so the copies appended inside the loop are not visited
    ' and copied again.
    For i As Integer = 0 To dtKABRDA.Rows.Count - 1
      Dim drOrg As DataRow = dtKABRDA.Rows(i)
      Dim drNew As DataRow = dtKABRDA.NewRow
      For Each c As DataColumn In dtKABRDA.Columns
        drNew(c.ColumnName) = drOrg(c.ColumnName)
        ' The substitution runs only when a new text was entered and the source text is not blank.
        ' A text without any marker is copied unchanged and logs nothing.
        If c.ColumnName = "TEXT" And TEXT_NEU.Value <> "" Then
          If Not ibsStr(drOrg(c.ColumnName)).Trim = "" Then
            Dim tr As String = drNew(c.ColumnName)
            Dim l As Integer = tr.Length
            Dim i1 As Integer = tr.IndexOf(TEZEI)
            If i1 < 0 Then Continue For
            Try
              ' The part between the first marker and the next one is cut out. For example, with
              ' marker "#", text "Bau #Alt# Ende" gives ts = "Alt# Ende", i2 = 3 and neue = "Alt",
              ' so the result is "Bau #<new text># Ende".
              Dim ts As String = tr.Substring(i1 + 1, l - i1 - 1)
              Dim i2 As Integer = ts.IndexOf(TEZEI)
              Dim neue As String = ts.Substring(0, i2)
              ' Replace swaps every occurrence of the cut-out part anywhere in the text, not only
              ' the one between the markers.
              drNew(c.ColumnName) = tr.Replace(neue, TEXT_NEU.Value)
            Catch ex As Exception
              ' Reached when no second marker follows, which makes i2 = -1 and Substring throw. It
              ' is also reached when the markers are adjacent, because neue is then empty and
              ' Replace rejects an empty search string. The line keeps its original text and a
              ' protocol entry is added.
              drPROTO = dtPROTO.NewRow
              drPROTO("TEXT") = "Keine Textersetzung bei Rechnung-Nr.: '" & _qrn & "' eventuell sind zwei '##' hintereinander eingegeben worden!"
              dtPROTO.Rows.Add(drPROTO)
            End Try
          End If
        End If
        ' A source line without a date keeps its empty date. Otherwise, the date entered in LDATUM
        ' replaces it when one is set.
        If c.ColumnName = "DATUM" Then
          If iBSDate(drNew("DATUM")) = Nothing Then Continue For
          If LDATUM.Value = Nothing Then Continue For
          drNew("DATUM") = LDATUM.Value
        End If
      Next

      Try
        ' These key fields are overwritten so the copy belongs to the target invoice. Every other
        ' column keeps the source value.
        drNew("JAHR") = _jahr
        drNew("BKR") = _bkr
        drNew("NUMMER") = _zrn
        dtKABRDA.Rows.Add(drNew)
        Try
          ' Each row is saved as soon as it is added. If a save fails, copying stops with an error
          ' message, and rows saved before stay in the database.
          daKABRDA.Update(dtKABRDA)
        Catch ex As Exception
          Dim st As New System.Diagnostics.StackTrace(ex, True)
          Dim fm As New Fehlermeldung(st, ex)
          Exit For
        End Try
      Catch ex As Exception
        Dim st As New System.Diagnostics.StackTrace(ex, True)
        Dim fm As New Fehlermeldung(st, ex)
        Exit For
      Finally
      End Try
    Next
  End Sub
  ''' <summary>
  ''' Looks up the KABRKO header of type "R" for invoice _qrn under company ALF_FNR. If no header
  ''' exists, nothing is changed.
  ''' </summary>
  Private Sub L_KOLOE(_qrn As String)
    Dim cmdIntern As New Odbc.OdbcCommand

    Try
      With cmdIntern
        .Parameters.Clear()
        .Connection = cnnPGMKAIBS
        .CommandText = "SELECT * " &
                     "FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
        .Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"
        .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _qrn
        .CommandType = CommandType.Text
        daKABRKO.SelectCommand = cmdIntern
        dtKABRKO = New DataTable
        daKABRKO.Fill(dtKABRKO)
        If (dtKABRKO.Rows.Count = 0) Then
          Exit Sub
        End If
      End With
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace(ex, True)
      Dim fm As New Fehlermeldung(st, ex)
      Exit Sub
    Finally
      If cmdIntern IsNot Nothing Then
        cmdIntern.Dispose()
      End If
    End Try

    ' Only the first matching KABRKO row is changed. Errors from Update are reported.
    dtKABRKO.Rows(0).Item("KZ_SAMMEL") = ""
    Try
      daKABRKO.Update(dtKABRKO)
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace(ex, True)
      Dim fm As New Fehlermeldung(st, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Returns in _rnr the last number stored in range _jahr._bkr of company AppVar.FIRMA, plus one.
  ''' The number is only read; nothing is reserved or written back. If the range is missing or the
  ''' read fails, _rnr is left unchanged and DollarStatus is set to -1. On success, DollarStatus is
  ''' not touched.
  ''' </summary>
  Public Sub L_HOLE_RN(ByRef _rnr As Integer, ByRef _jahr As Integer, ByRef _bkr As Integer)
    Dim cmdIntern As New Odbc.OdbcCommand

    Try
      With cmdIntern
        .Connection = cnnPGMKAIBS
        .CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
        .Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = _jahr
        .Parameters.Add("BKR", Odbc.OdbcType.Int).Value = _bkr
        .CommandType = CommandType.Text
        daKASBKR.SelectCommand = cmdIntern
        dtKASBKR = New DataTable
        daKASBKR.Fill(dtKASBKR)
        If (dtKASBKR.Rows.Count = 0) Then
          ASKText = ""
          PutItemID(ASKText, "T0", "Der Belegkreis '" & _jahr & "." & _bkr & "' ist nicht vorhanden!")
          PutItemID(ASKText, "T1", "")
          PutItemID(ASKText, "T2", "")
          PutItemID(ASKText, "T3", "")
          PutItemID(ASKText, "T4", "")
          PutItemID(ASKText, "T5", "")
          PutItemID(ASKText, "B0", "OK")
          PutItemID(ASKText, "B1", "")
          PutItemID(ASKText, "B2", "")
          PutItemID(ASKText, "B3", "")
          PutItemID(ASKText, "B4", "")
          PutItemID(ASKText, "B5", "")
          PutItemID(ASKText, "BI", "F")
          ' The message box is shown with DollarStatus 0. DollarStatus is then set to -1 so the
          ' caller can tell that no number was found.
          DollarStatus = 0
          ASK()
          DollarStatus = -1
          Exit Sub
        End If
      End With
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace(ex, True)
      Dim fm As New Fehlermeldung(st, ex)
      DollarStatus = -1
      Exit Sub
    Finally
      If cmdIntern IsNot Nothing Then
        cmdIntern.Dispose()
      End If
    End Try
    ' For example, a stored RNR of 41 yields 42. An empty RNR, if ibsStr/iBSInt treat it as 0,
    ' would yield 1.
    _rnr = iBSInt(dtKASBKR.Rows(0).Item("RNR")) + 1
  End Sub

  ''' <summary>
  ''' Fills the two range combo boxes with ranges of the form year.range. It lists only the ranges
  ''' that name the current user in one of USER_01 to USER_05. If no range names the user at all, it
  ''' lists every range. When the company has no range, a message is shown and the form is closed
  ''' through L_ENDE.
  ''' </summary>
  Private Sub L_HOLE_BK()
    Me.iBS_SetStatusText("Einlesen Belegkreise aktiv...")

    Dim dtHBKR As New DataTable
    Dim cmdIntern As New Odbc.OdbcCommand
    Dim xerror As Boolean

    Try
      With cmdIntern
        .Connection = cnnPGMKAIBS
        .CommandText = "SELECT * " &
                     "FROM KASBKR WHERE FIRMA = ? " &
                     "ORDER BY JAHR DESC, BKR ASC"
        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
        .CommandType = CommandType.Text
        daKASBKR.SelectCommand = cmdIntern
        dtKASBKR = New DataTable
        daKASBKR.Fill(dtKASBKR)
        If (dtKASBKR.Rows.Count = 0) Then
          ASKText = ""
          PutItemID(ASKText, "T0", "Keine Belegkreise vorhanden!")
          PutItemID(ASKText, "T1", "")
          PutItemID(ASKText, "T2", "")
          PutItemID(ASKText, "T3", "")
          PutItemID(ASKText, "T4", "")
          PutItemID(ASKText, "T5", "")
          PutItemID(ASKText, "B0", "OK")
          PutItemID(ASKText, "B1", "")
          PutItemID(ASKText, "B2", "")
          PutItemID(ASKText, "B3", "")
          PutItemID(ASKText, "B4", "")
          PutItemID(ASKText, "B5", "")
          PutItemID(ASKText, "BI", "F")
          DollarStatus = 0
          ASK()
          L_ENDE()
          Exit Sub
        End If

        dtHBKR.Columns.Add("KEY", GetType(String))
        dtHBKR.Columns.Add("BEZ", GetType(String))

        ' First pass: xerror stays True only if no row in any slot names the current user. Empty
        ' slots never match.
        xerror = True
        For Each dr As DataRow In dtKASBKR.Rows
          If ibsStr(dr("USER_01")).Trim <> "" And AppVar.BENUTZER = ibsStr(dr("USER_01")).Trim Then
            xerror = False
          ElseIf ibsStr(dr("USER_02")).Trim <> "" And AppVar.BENUTZER = ibsStr(dr("USER_02")).Trim Then
            xerror = False
          ElseIf ibsStr(dr("USER_03")).Trim <> "" And AppVar.BENUTZER = ibsStr(dr("USER_03")).Trim Then
            xerror = False
          ElseIf ibsStr(dr("USER_04")).Trim <> "" And AppVar.BENUTZER = ibsStr(dr("USER_04")).Trim Then
            xerror = False
          ElseIf ibsStr(dr("USER_05")).Trim <> "" And AppVar.BENUTZER = ibsStr(dr("USER_05")).Trim Then
            xerror = False
          End If
        Next

        ' Second pass: if the user is named somewhere, only those rows are listed. For example, if
        ' the user appears in one row only, the list holds that single range.
        For Each dr As DataRow In dtKASBKR.Rows
          If xerror Then
            ' The key joins year and range with a dot, e.g. year 2024 and range 3 give "2024.3".
            ' Both combo boxes return this key as their value.
            dtHBKR.Rows.Add(iBSInt(dr("JAHR")) & "." & iBSInt(dr("BKR")), ibsStr(dr("BEZ")).Trim)
          ElseIf ibsStr(dr("USER_01")).Trim <> "" And AppVar.BENUTZER = ibsStr(dr("USER_01")).Trim Then
            dtHBKR.Rows.Add(iBSInt(dr("JAHR")) & "." & iBSInt(dr("BKR")), ibsStr(dr("BEZ")).Trim)
          ElseIf ibsStr(dr("USER_02")).Trim <> "" And AppVar.BENUTZER = ibsStr(dr("USER_02")).Trim Then
            dtHBKR.Rows.Add(iBSInt(dr("JAHR")) & "." & iBSInt(dr("BKR")), ibsStr(dr("BEZ")).Trim)
          ElseIf ibsStr(dr("USER_03")).Trim <> "" And AppVar.BENUTZER = ibsStr(dr("USER_03")).Trim Then
            dtHBKR.Rows.Add(iBSInt(dr("JAHR")) & "." & iBSInt(dr("BKR")), ibsStr(dr("BEZ")).Trim)
          ElseIf ibsStr(dr("USER_04")).Trim <> "" And AppVar.BENUTZER = ibsStr(dr("USER_04")).Trim Then
            dtHBKR.Rows.Add(iBSInt(dr("JAHR")) & "." & iBSInt(dr("BKR")), ibsStr(dr("BEZ")).Trim)
          ElseIf ibsStr(dr("USER_05")).Trim <> "" And AppVar.BENUTZER = ibsStr(dr("USER_05")).Trim Then
            dtHBKR.Rows.Add(iBSInt(dr("JAHR")) & "." & iBSInt(dr("BKR")), ibsStr(dr("BEZ")).Trim)
          End If
        Next
      End With
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace(ex, True)
      Dim fm As New Fehlermeldung(st, ex)
    Finally
      If cmdIntern IsNot Nothing Then
        cmdIntern.Dispose()
      End If
    End Try

    ' Both combos offer the same ranges, newest year first, each from its own copy of the table.
    DD_BKR.DataSource = dtHBKR
    Z_BKR.DataSource = dtHBKR.Copy()

    DD_BKR.DisplayMember = "BEZ"
    Z_BKR.DisplayMember = "BEZ"
    DD_BKR.ValueMember = "KEY"
    Z_BKR.ValueMember = "KEY"
  End Sub

  ''' <summary>
  ''' Loads the shared label settings for program "KABRK300" and user "ALLE" from KAVOR. If no
  ''' settings row exists, a row with default texts is created and saved first. Every label is then
  ''' read from the key/value string in DRVOR into the ART_* fields and ANG_T.
  ''' </summary>
  Public Sub L_HOLE_VA()
    Me.iBS_SetStatusText("Einlesen Texte aktiv...")

    Dim cmdIntern As New Odbc.OdbcCommand
    cmdIntern.Parameters.Clear()

    Try
      With cmdIntern
        .Connection = cnnPGMKAIBS
        .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
        .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABRK300"
        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
        .CommandType = CommandType.Text
        daKAVOR.SelectCommand = cmdIntern
        ' dtKAVOR is emptied rather than replaced, so the same table object is filled again.
        dtKAVOR.Clear()
        daKAVOR.Fill(dtKAVOR)
        ' CommandBuilder for INSERT, UPDATE and DELETE
        Dim cbdKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
        daKAVOR.InsertCommand = cbdKAVOR.GetInsertCommand(True)
        daKAVOR.UpdateCommand = cbdKAVOR.GetUpdateCommand(True)
        daKAVOR.DeleteCommand = cbdKAVOR.GetDeleteCommand(True)
      End With

      Dim drVOR As DataRow

      Dim _drVOR As String = ""

      ' The defaults are written as one key/value string with PutItemID and stored through the
      ' generated insert command. Later calls then find this row.
      If dtKAVOR.Rows.Count = 0 Then
        drVOR = dtKAVOR.NewRow
        PutItemID(_drVOR, "ART_N", "Rechnung")
        PutItemID(_drVOR, "ART_A", "Abschlagsrechnung")
        PutItemID(_drVOR, "ART_T", "Teilschlussrechnung")
        PutItemID(_drVOR, "ART_S", "Schlussrechnung")
        PutItemID(_drVOR, "ART_G", "Gutschrift")
        PutItemID(_drVOR, "ART_W", "????")
        PutItemID(_drVOR, "ART_O", "????")

        PutItemID(_drVOR, "ART_K", "Kostenzusammenstellung")
        PutItemID(_drVOR, "ART_B", "Belastungsanzeige")
        PutItemID(_drVOR, "ART_L", "Lieferschein")

        PutItemID(_drVOR, "ANGEBOT", "Angebot")

        PutItemID(_drVOR, "Betrefftext", "F")
        PutItemID(_drVOR, "Laenge_RNR", "")

        drVOR("DRVOR") = _drVOR
        drVOR("PROGRAMM") = "KABRK300"
        drVOR("BENUTZER") = "ALLE"
        dtKAVOR.Rows.Add(drVOR)
        daKAVOR.Update(dtKAVOR)
      Else
        ' If several settings rows match, only the first one is used.
        _drVOR = dtKAVOR.Rows(0).Item("DRVOR")
      End If

      ART_N = ibsStr(GetItemID(_drVOR, "ART_N")).Trim
      ART_A = ibsStr(GetItemID(_drVOR, "ART_A")).Trim
      ART_T = ibsStr(GetItemID(_drVOR, "ART_T")).Trim
      ART_S = ibsStr(GetItemID(_drVOR, "ART_S")).Trim
      ART_G = ibsStr(GetItemID(_drVOR, "ART_G")).Trim
      ART_W = ibsStr(GetItemID(_drVOR, "ART_W")).Trim
      ART_O = ibsStr(GetItemID(_drVOR, "ART_O")).Trim

      ART_K = ibsStr(GetItemID(_drVOR, "ART_K")).Trim
      ART_B = ibsStr(GetItemID(_drVOR, "ART_B")).Trim
      ART_L = ibsStr(GetItemID(_drVOR, "ART_L")).Trim
      ANG_T = ibsStr(GetItemID(_drVOR, "ANGEBOT")).Trim
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace(ex, True)
      Dim fm As New Fehlermeldung(st, ex)
      Exit Sub
    Finally
      If cmdIntern IsNot Nothing Then
        cmdIntern.Dispose()
      End If
    End Try
  End Sub
#End Region
End Class
