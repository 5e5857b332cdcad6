' Loads and saves per-user settings for the user chosen in DD_USER, plus the window position of
' this form. L_HOLE_US fills DD_USER. L_LESE_US, L_HOLE_BM, L_SETZE_BM, L_HOLE_KU and L_SETZE_KT
' then key their ADUSER, KAVOR and KAUSER access on DD_USER.Value, some falling back to
' AppVar.BENUTZER when it is empty. Menu defaults live in one DRVOR string of key/value items,
' read with GetItemID and written with PutItemID. The adapters and tables are form fields shared
' between methods, so each method installs its own SelectCommand and clears the table before Fill.
' Every exception is passed to GL.Fehlermeldung and ends the method.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class KADFA900
  Inherits iBSForm

#Region "*** Buttons und Sub's vom Menü ***"

  ''' <summary>
  ''' With _lesen = "JA", KZ_ADMIN of the first matching ADUSER row sets CB_ADMIN; any other value
  ''' writes CB_ADMIN back into that row. Only Rows(0) is used.
  ''' </summary>
  Private Sub L_LESE_US(ByVal _lesen As String)
    Dim cmdDB As New Odbc.OdbcCommand

    '''' Parameter löschen
    cmdDB.Parameters.Clear()

    Try

      cmdDB.Connection = cnnPGMDBIBS
      cmdDB.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"

      ' ODBC binds ? placeholders by position, not by the parameter name.
      cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = DD_USER.Value

      cmdDB.CommandType = CommandType.Text
      daADUSER.SelectCommand = cmdDB
      ' dtADUSER is shared across calls; without Clear, rows from a previous user could remain and
      ' Rows(0) could be the wrong row.
      dtADUSER.Clear()
      daADUSER.Fill(dtADUSER)

      ' In both modes a user without an ADUSER row is left alone: CB_ADMIN keeps its state and no
      ' row is inserted.
      If dtADUSER.Rows.Count = 0 Then
        Exit Sub
      End If

      If _lesen = "JA" Then
        '******************
        '*** Daten Lesen **
        '******************
        If GL.iBSBool(dtADUSER.Rows(0).Item("KZ_ADMIN")) = True Then
          CB_ADMIN.Checked = True
        Else
          CB_ADMIN.Checked = False
        End If
      Else
        '****************
        '*** Abspeichern
        '****************
        ''' Datenbankzugriff 
        Dim OdbCB As New Odbc.OdbcCommandBuilder(daADUSER)
        ' The builder derives these commands from the SELECT * on ADUSER; True makes the generated
        ' parameters use column names.
        daADUSER.InsertCommand = OdbCB.GetInsertCommand(True)
        daADUSER.UpdateCommand = OdbCB.GetUpdateCommand(True)
        daADUSER.DeleteCommand = OdbCB.GetDeleteCommand(True)

        If CB_ADMIN.Checked = True Then
          dtADUSER.Rows(0).Item("KZ_ADMIN") = GL.iBSDBBool(True)
        Else
          dtADUSER.Rows(0).Item("KZ_ADMIN") = GL.iBSDBBool(False)
        End If
        dtADUSER.Rows(0).Item("BENUTZER") = DD_USER.Value
        ' Only rows changed in dtADUSER are sent, here row 0 marked Modified by the assignments
        ' above.
        daADUSER.Update(dtADUSER)
      End If
    Catch myException As Exception
      ' After the error report the method returns; Finally still disposes the command.
      Dim myStackTrace = New StackTrace
      Dim Meldung As New GL.Fehlermeldung(myStackTrace, myException, False, "")
      Return
    Finally
      If cmdDB IsNot Nothing Then cmdDB.Dispose()
    End Try
  End Sub

  ''' <summary>
  ''' DD_USER gets a two-column list: KEY is the trimmed user id and BEZ is "id - name". The
  ''' logged-in user is preselected.
  ''' </summary>
  Private Sub L_HOLE_US()
    ' Unbinding first means that a failed or empty query leaves DD_USER without a list rather than
    ' showing the previous one.
    DD_USER.DataSource = Nothing

    Dim dtUS As New DataTable
    Dim cmdDB As New Odbc.OdbcCommand

    '''' Parameter löschen
    cmdDB.Parameters.Clear()

    Try

      cmdDB.Connection = cnnPGMDBIBS
      ' ADUSER is joined to ADFAUSER on BENUTZER, so each ADUSER row is returned once per matching
      ' ADFAUSER row. DISTINCT collapses that to one row per user.
      cmdDB.CommandText = "SELECT DISTINCT ADUSER.BENUTZER, ADUSER.KZ_ADMIN, ADUSER.NAME " &
                          "FROM ADUSER,ADFAUSER " &
                          "WHERE ADFAUSER.BENUTZER = ADUSER.BENUTZER AND ADFAUSER.VERFAHREN = ? " &
                          "ORDER BY BENUTZER"

      ' Only users with at least one ADFAUSER entry for procedure "KA" are listed.
      cmdDB.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "KA"

      cmdDB.CommandType = CommandType.Text
      daADFAUSER.SelectCommand = cmdDB
      ' A fresh table is assigned on each call, so the Clear below acts on an empty table.
      dtADFAUSER = New DataTable
      dtADFAUSER.Clear()
      daADFAUSER.Fill(dtADFAUSER)

      If dtADFAUSER.Rows.Count = 0 Then
        ' ASKText is rebuilt from empty so that no item from an earlier dialog carries over. Only
        ' T0 and B0 get text, and DollarStatus is reset before ASK runs.
        ASKText = ""
        PutItemID(ASKText, "T0", "Keine Benutzer für Verfahren 'KA' gefunden!")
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
        PutItemID(ASKText, "BI", "W")
        DollarStatus = 0
        ASK()
        Exit Sub
      End If

      dtUS.Columns.Add("KEY", GetType(String))
      dtUS.Columns.Add("BEZ", GetType(String))

      For Each zeile As DataRow In dtADFAUSER.Rows
        ' Example: BENUTZER "ABC   " with NAME "Test User " gives KEY "ABC" and BEZ "ABC - Test
        ' User".
        dtUS.Rows.Add(New Object() {iBSStr(zeile.Item("BENUTZER")).Trim, iBSStr(zeile.Item("BENUTZER")).Trim & " - " & iBSStr(zeile.Item("NAME")).Trim})
      Next zeile

    Catch myException As Exception
      Dim myStackTrace = New StackTrace
      Dim Meldung As New GL.Fehlermeldung(myStackTrace, myException, False, "")
      Return
    Finally
      If cmdDB IsNot Nothing Then cmdDB.Dispose()
    End Try


    ' After an exception or on the empty-result path the sub has already exited, and DD_USER
    ' stays without a DataSource.
    DD_USER.DataSource = dtUS
    DD_USER.DisplayMember = "BEZ"
    DD_USER.ValueMember = "KEY"
    ' Preselects the logged-in user among the KEY values.
    DD_USER.Value = AppVar.BENUTZER
    DD_USER.ForeColor = FARBE_ANZ_V
    DD_USER.BackColor = FARBE_ANZ_H

  End Sub

#End Region

#Region "*** Buttons und Sub's Masken ***"

  ''' <summary>
  ''' Reads the KAVOR row with PROGRAMM "MENUE" for the selected user and spreads its DRVOR items
  ''' over five checkboxes and the twenty DD_Vnn fields.
  ''' </summary>
  Private Sub L_HOLE_BM()

    Dim cmdDB As New Odbc.OdbcCommand
    Dim OdbCB As Odbc.OdbcCommandBuilder
    Dim myRow As DataRow
    Dim MenueVorgaben As String = ""

    '''' Parameter löschen
    cmdDB.Parameters.Clear()

    Try

      cmdDB.Connection = cnnPGMKAIBS
      'Daten Lesen
      cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
      cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
      cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = DD_USER.Value

      cmdDB.CommandType = CommandType.Text
      daKAVOR.SelectCommand = cmdDB
      dtKAVOR.Clear()
      daKAVOR.Fill(dtKAVOR)

      ' Datenbankzugriff 
      OdbCB = New Odbc.OdbcCommandBuilder(daKAVOR)
      daKAVOR.InsertCommand = OdbCB.GetInsertCommand(True)
      daKAVOR.UpdateCommand = OdbCB.GetUpdateCommand(True)
      daKAVOR.DeleteCommand = OdbCB.GetDeleteCommand(True)

      ' A user without a row gets one at once, with empty DRVOR, so that L_SETZE_BM later finds a
      ' row to update.
      If dtKAVOR.Rows.Count = 0 Then
        myRow = dtKAVOR.NewRow()
        myRow.Item("DRVOR") = MenueVorgaben
        myRow.Item("PROGRAMM") = "MENUE"
        myRow.Item("BENUTZER") = DD_USER.Value
        dtKAVOR.Rows.Add(myRow)
        daKAVOR.Update(dtKAVOR)
      Else
        ' If DRVOR cannot be read, MenueVorgaben stays "" instead of aborting the load.
        Try
          MenueVorgaben = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
        Catch
        End Try
      End If

      ' A flag counts as set only when its stored value trims to "T". Any other value, "F"
      ' included, clears the box.
      If iBSStr(GetItemID(MenueVorgaben, "KAL")).Trim = "T" Then
        CB_KAL.Checked = True
      Else
        CB_KAL.Checked = False
      End If

      If iBSStr(GetItemID(MenueVorgaben, "KAL_L")).Trim = "T" Then
        CB_KAL_L.Checked = True
      Else
        CB_KAL_L.Checked = False
      End If

      If iBSStr(GetItemID(MenueVorgaben, "AUS")).Trim = "T" Then
        CB_AUS.Checked = True
      Else
        CB_AUS.Checked = False
      End If

      If iBSStr(GetItemID(MenueVorgaben, "MAS")).Trim = "T" Then
        CB_MAS.Checked = True
      Else
        CB_MAS.Checked = False
      End If

      If iBSStr(GetItemID(MenueVorgaben, "ALF")).Trim = "T" Then
        CB_ALF.Checked = True
      Else
        CB_ALF.Checked = False
      End If

      DD_V01.Text = iBSStr(GetItemID(MenueVorgaben, "V01")).Trim
      DD_V02.Text = iBSStr(GetItemID(MenueVorgaben, "V02")).Trim
      DD_V03.Text = iBSStr(GetItemID(MenueVorgaben, "V03")).Trim
      DD_V04.Text = iBSStr(GetItemID(MenueVorgaben, "V04")).Trim
      DD_V05.Text = iBSStr(GetItemID(MenueVorgaben, "V05")).Trim
      DD_V06.Text = iBSStr(GetItemID(MenueVorgaben, "V06")).Trim
      DD_V07.Text = iBSStr(GetItemID(MenueVorgaben, "V07")).Trim
      DD_V08.Text = iBSStr(GetItemID(MenueVorgaben, "V08")).Trim
      DD_V09.Text = iBSStr(GetItemID(MenueVorgaben, "V09")).Trim
      DD_V10.Text = iBSStr(GetItemID(MenueVorgaben, "V10")).Trim
      DD_V11.Text = iBSStr(GetItemID(MenueVorgaben, "V11")).Trim
      DD_V12.Text = iBSStr(GetItemID(MenueVorgaben, "V12")).Trim
      DD_V13.Text = iBSStr(GetItemID(MenueVorgaben, "V13")).Trim
      DD_V14.Text = iBSStr(GetItemID(MenueVorgaben, "V14")).Trim
      DD_V15.Text = iBSStr(GetItemID(MenueVorgaben, "V15")).Trim
      DD_V16.Text = iBSStr(GetItemID(MenueVorgaben, "V16")).Trim
      DD_V17.Text = iBSStr(GetItemID(MenueVorgaben, "V17")).Trim
      DD_V18.Text = iBSStr(GetItemID(MenueVorgaben, "V18")).Trim
      DD_V19.Text = iBSStr(GetItemID(MenueVorgaben, "V19")).Trim
      DD_V20.Text = iBSStr(GetItemID(MenueVorgaben, "V20")).Trim
    Catch myException As Exception
      Dim myStackTrace = New StackTrace
      Dim Meldung As New GL.Fehlermeldung(myStackTrace, myException, False, "")
      Return
    Finally
      If cmdDB IsNot Nothing Then cmdDB.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Writes the five checkbox flags as "T"/"F" and the twenty DD_Vnn texts into DRVOR of the
  ''' selected user's "MENUE" row in KAVOR, creating the row first if none exists.
  ''' </summary>
  Private Sub L_SETZE_BM()

    Dim cmdDB As New Odbc.OdbcCommand
    Dim OdbCB As Odbc.OdbcCommandBuilder
    Dim myRow As DataRow
    Dim MenueVorgaben As String = ""

    '''' Parameter löschen
    cmdDB.Parameters.Clear()

    Try

      cmdDB.Connection = cnnPGMKAIBS
      'Daten Lesen
      cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
      cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
      cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = DD_USER.Value

      cmdDB.CommandType = CommandType.Text
      daKAVOR.SelectCommand = cmdDB
      dtKAVOR.Clear()
      daKAVOR.Fill(dtKAVOR)

      ' Datenbankzugriff 
      OdbCB = New Odbc.OdbcCommandBuilder(daKAVOR)
      daKAVOR.InsertCommand = OdbCB.GetInsertCommand(True)
      daKAVOR.UpdateCommand = OdbCB.GetUpdateCommand(True)
      daKAVOR.DeleteCommand = OdbCB.GetDeleteCommand(True)

      If dtKAVOR.Rows.Count = 0 Then
        myRow = dtKAVOR.NewRow()
        myRow.Item("DRVOR") = MenueVorgaben
        myRow.Item("PROGRAMM") = "MENUE"
        myRow.Item("BENUTZER") = AppVar.BENUTZER
        dtKAVOR.Rows.Add(myRow)
        daKAVOR.Update(dtKAVOR)
      Else
        Try
          MenueVorgaben = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
        Catch
        End Try
      End If

      ' Rows(0) exists on both branches: either the fetched row or the one just added and saved.
      myRow = dtKAVOR.Rows(0)

      ' Stores "T" or "F", the values L_HOLE_BM tests for.
      If CB_KAL.Checked = True Then
        PutItemID(MenueVorgaben, "KAL", "T")
      Else
        PutItemID(MenueVorgaben, "KAL", "F")
      End If

      If CB_KAL_L.Checked = True Then
        PutItemID(MenueVorgaben, "KAL_L", "T")
      Else
        PutItemID(MenueVorgaben, "KAL_L", "F")
      End If

      If CB_AUS.Checked = True Then
        PutItemID(MenueVorgaben, "AUS", "T")
      Else
        PutItemID(MenueVorgaben, "AUS", "F")
      End If

      If CB_MAS.Checked = True Then
        PutItemID(MenueVorgaben, "MAS", "T")
      Else
        PutItemID(MenueVorgaben, "MAS", "F")
      End If

      If CB_ALF.Checked = True Then
        PutItemID(MenueVorgaben, "ALF", "T")
      Else
        PutItemID(MenueVorgaben, "ALF", "F")
      End If

      PutItemID(MenueVorgaben, "V01", DD_V01.Text)
      PutItemID(MenueVorgaben, "V02", DD_V02.Text)
      PutItemID(MenueVorgaben, "V03", DD_V03.Text)
      PutItemID(MenueVorgaben, "V04", DD_V04.Text)
      PutItemID(MenueVorgaben, "V05", DD_V05.Text)
      PutItemID(MenueVorgaben, "V06", DD_V06.Text)
      PutItemID(MenueVorgaben, "V07", DD_V07.Text)
      PutItemID(MenueVorgaben, "V08", DD_V08.Text)
      PutItemID(MenueVorgaben, "V09", DD_V09.Text)
      PutItemID(MenueVorgaben, "V10", DD_V10.Text)
      PutItemID(MenueVorgaben, "V11", DD_V11.Text)
      PutItemID(MenueVorgaben, "V12", DD_V12.Text)
      PutItemID(MenueVorgaben, "V13", DD_V13.Text)
      PutItemID(MenueVorgaben, "V14", DD_V14.Text)
      PutItemID(MenueVorgaben, "V15", DD_V15.Text)
      PutItemID(MenueVorgaben, "V16", DD_V16.Text)
      PutItemID(MenueVorgaben, "V17", DD_V17.Text)
      PutItemID(MenueVorgaben, "V18", DD_V18.Text)
      PutItemID(MenueVorgaben, "V19", DD_V19.Text)
      PutItemID(MenueVorgaben, "V20", DD_V20.Text)

      ' Only when the user edits their own settings is VerboteneVarianten refreshed. It joins all
      ' twenty texts without separators, so "A1", "B2" and eighteen empty fields give "A1B2".
      If AppVar.BENUTZER = DD_USER.Value Then
        VerboteneVarianten = DD_V01.Text & DD_V02.Text & DD_V03.Text & DD_V04.Text & DD_V05.Text & DD_V06.Text & DD_V07.Text & DD_V08.Text & DD_V09.Text & DD_V10.Text & DD_V11.Text & DD_V12.Text & DD_V13.Text & DD_V14.Text & DD_V15.Text & DD_V16.Text & DD_V17.Text & DD_V18.Text & DD_V19.Text & DD_V20.Text
      End If

      myRow.Item("DRVOR") = MenueVorgaben
      myRow.Item("PROGRAMM") = "MENUE"
      myRow.Item("BENUTZER") = DD_USER.Value
      ' The insert branch already saved the new row, so Update sends the DRVOR change to that row.
      daKAVOR.Update(dtKAVOR)
    Catch myException As Exception
      Dim myStackTrace = New StackTrace
      Dim Meldung As New GL.Fehlermeldung(myStackTrace, myException, False, "")
    Finally
      If cmdDB IsNot Nothing Then cmdDB.Dispose()
    End Try


  End Sub

#End Region

#Region "*** Buttons und Sub's Katalog/Variante ***"

  ''' <summary>
  ''' Loads the KAUSER rows of the selected user, or of the logged-in user when DD_USER is empty,
  ''' into dtKAUSER and prepares generated commands so that later code can save changes through
  ''' daKAUSER.
  ''' </summary>
  Private Sub L_HOLE_KU()

    Dim UserVar As String = AppVar.BENUTZER

    If DD_USER.Value <> "" Then
      UserVar = DD_USER.Value
    End If

    ''' kaUser lesen
    Dim cmdDB As New Odbc.OdbcCommand
    Dim OdbCB As Odbc.OdbcCommandBuilder

    '''' Parameter löschen
    cmdDB.Parameters.Clear()

    Try

      cmdDB.Connection = cnnPGMKAIBS

      'Daten Lesen
      cmdDB.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
      cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = UserVar
      cmdDB.CommandType = CommandType.Text
      daKAUSER.SelectCommand = cmdDB
      dtKAUSER.Clear()
      daKAUSER.Fill(dtKAUSER)

      ''' Datenbankzugriff 
      OdbCB = New Odbc.OdbcCommandBuilder(daKAUSER)
      daKAUSER.InsertCommand = OdbCB.GetInsertCommand(True)
      daKAUSER.UpdateCommand = OdbCB.GetUpdateCommand(True)
      daKAUSER.DeleteCommand = OdbCB.GetDeleteCommand(True)

    Catch myException As Exception
      Dim myStackTrace = New StackTrace
      Dim Meldung As New GL.Fehlermeldung(myStackTrace, myException, False, "")
    Finally
      If cmdDB IsNot Nothing Then cmdDB.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Saves the first space-separated token of DD_LKA and of DD_KAT into KAUSER as LKA and KATALOG.
  ''' For example, "K01 Main" stores "K01". These are plain UPDATEs, so a user without a KAUSER row
  ''' is not changed.
  ''' </summary>
  Private Sub L_SETZE_KT()

    Dim SplitLS() As String
    Dim SplitFS() As String
    Dim UserVar As String

    ' Split on an empty text yields one empty element, so SplitLS(0) always exists, and an empty
    ' LKA is still written.
    SplitLS = DD_LKA.Text.Split(" "c)
    ''' kaUser speichern
    Dim cmdDB2 As New Odbc.OdbcCommand

    '''' Parameter löschen
    cmdDB2.Parameters.Clear()

    Try

      cmdDB2.Connection = cnnPGMKAIBS
      cmdDB2.CommandText = "UPDATE KAUSER SET LKA = ? WHERE BENUTZER = ?"
      cmdDB2.Parameters.Add("LKA", Odbc.OdbcType.Char).Value = iBSStr(SplitLS(0)).Trim
      cmdDB2.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = If(DD_USER.Value <> "", DD_USER.Value, AppVar.BENUTZER)
      cmdDB2.CommandType = CommandType.Text
      cmdDB2.ExecuteNonQuery()

    Catch myException As Exception
      Dim myStackTrace = New StackTrace
      Dim Meldung As New GL.Fehlermeldung(myStackTrace, myException, False, "")
    Finally
      If cmdDB2 IsNot Nothing Then cmdDB2.Dispose()
    End Try

    ' An empty catalogue selection skips only the KATALOG update. LKA was already written above.
    SplitFS = DD_KAT.Text.Split(" "c)

    If SplitFS(0) = "" Then
      Exit Sub
    End If

    ' KATALOG falls back to the logged-in user when nothing is selected. The LKA update above uses
    ' the same fallback.
    UserVar = AppVar.BENUTZER

    If DD_USER.Value <> "" Then
      UserVar = DD_USER.Value
    End If

    ''' kaUser speichern
    Dim cmdDB As New Odbc.OdbcCommand
    '''' Parameter löschen
    cmdDB.Parameters.Clear()

    Try

      cmdDB.Connection = cnnPGMKAIBS
      cmdDB.CommandText = "UPDATE KAUSER SET KATALOG = ? WHERE BENUTZER = ?"
      cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = iBSStr(SplitFS(0)).Trim
      cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = UserVar
      cmdDB.CommandType = CommandType.Text
      cmdDB.ExecuteNonQuery()

    Catch myException As Exception
      Dim myStackTrace = New StackTrace
      Dim Meldung As New GL.Fehlermeldung(myStackTrace, myException, False, "")
    Finally
      If cmdDB IsNot Nothing Then cmdDB.Dispose()
    End Try

  End Sub

#End Region

#Region "*** Vergleichsmuster speichern ***"

  ''' <summary>
  ''' Restores the saved window position of this form from KAVOR, keyed by the form's Name and the
  ''' logged-in user, not by DD_USER. It then checks the position against the monitors and shows the
  ''' form maximized.
  ''' </summary>
  Private Sub L_HOLE_VG()

    '******************
    '*** kaVor lesen ** Vorgaben abholen
    '******************
    Dim cmdDB As New Odbc.OdbcCommand
    Dim OdbCB As Odbc.OdbcCommandBuilder
    Dim VRG As String = ""
    Dim myRow As DataRow

    '''' Parameter löschen
    cmdDB.Parameters.Clear()

    Try

      cmdDB.Connection = cnnPGMKAIBS
      'Daten Lesen
      cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
      cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
      cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

      cmdDB.CommandType = CommandType.Text
      daKAVOR.SelectCommand = cmdDB
      dtKAVOR.Clear()
      daKAVOR.Fill(dtKAVOR)

      ''' Datenbankzugriff 
      OdbCB = New Odbc.OdbcCommandBuilder(daKAVOR)
      daKAVOR.InsertCommand = OdbCB.GetInsertCommand(True)
      daKAVOR.UpdateCommand = OdbCB.GetUpdateCommand(True)
      daKAVOR.DeleteCommand = OdbCB.GetDeleteCommand(True)

      ' The first run stores X_POS and Y_POS as "0", which takes the centre-screen branch below.
      If dtKAVOR.Rows.Count = 0 Then
        myRow = dtKAVOR.NewRow()
        PutItemID(VRG, "X_POS", "0")
        PutItemID(VRG, "Y_POS", "0")
        myRow.Item("DRVOR") = VRG
        myRow.Item("PROGRAMM") = Name
        myRow.Item("BENUTZER") = AppVar.BENUTZER
        dtKAVOR.Rows.Add(myRow)
        daKAVOR.Update(dtKAVOR)
      Else
        VRG = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
      End If

      ' The parsed values are kept in the fields x_pos and y_pos.
      x_pos = iBSInt(GetItemID(VRG, "X_POS"))
      y_pos = iBSInt(GetItemID(VRG, "Y_POS"))

      '******************
      'Fenster aufbauen
      '******************
      If x_pos = 0 Then
        StartPosition = FormStartPosition.CenterScreen
      Else
        SetDesktopBounds(x_pos, y_pos, Width, Height)
      End If

      Dim allMonitors = Screen.AllScreens
      Dim PosOK As Boolean = False
      Dim Devices As String = ""

      Dim dWidth As Integer
      Dim dHeigh As Integer

      ' Each monitor's right and bottom edges are compared with the saved position. The loop stops
      ' at the first monitor the position does not exceed.
      For Each dev In allMonitors
        Devices = Devices & dev.DeviceName

        dWidth = dev.Bounds.Right
        dHeigh = dev.Bounds.Bottom

        ' Example: with a single monitor of Right 1920 and Bottom 1080, a saved position of (2500,
        ' 100) fails here, so PosOK stays False. A second monitor with Right 3840 would accept it.
        If x_pos > dWidth Then
          'nicht auf diesem Monitor
        Else
          If y_pos > dHeigh Then
            'nicht auf diesem Monitor
          Else
            'alles ok
            PosOK = True
            Exit For
          End If
        End If
      Next

      If PosOK = False Then
        ' StartMerker is False only while the simulated tsm_NORM click runs, and is set back to
        ' True right after.
        StartMerker = False
        tsm_NORM.PerformClick()
        StartMerker = True
      Else
        'Position liegt im RahmenBild
      End If
      ' The form is maximized and shown whether or not the saved position fit a monitor.
      WindowState = FormWindowState.Maximized
      Show()
      iBS_SetStatusText("Start aktiv...")
      Refresh()

    Catch myException As Exception
      Dim myStackTrace = New StackTrace
      Dim Meldung As New GL.Fehlermeldung(myStackTrace, myException, False, "")
    Finally
      If cmdDB IsNot Nothing Then cmdDB.Dispose()
    End Try

  End Sub

#End Region

End Class
