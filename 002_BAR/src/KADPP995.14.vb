' Runs free-form SQL typed by the user against one of two ODBC connections and shows the result.
' The text in SELECT_P chooses the connection and, when it is "dbibs" or "kaibs", loads preset
' statements into SELECT_E and enables it. Pressing Enter in SELECT_E clicks SELECT_B, which runs
' the statement. A statement without "select" reports its affected-row count. A query's rows go
' either to the SQLANZ grid or to a text file opened in an editor. Every message goes through the
' shared ASKText/PutItemID/DollarStatus/ASK sequence.
Imports GL
Imports System.IO

Partial Friend Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The match is on the trimmed, lower-cased value, so " KAIBS " qualifies. Any other text
    ''' leaves SELECT_E, SELECT_B and the item list exactly as they were; nothing is disabled here.
    ''' </summary>
    Private Sub SELECT_P_TextChanged(sender As Object, e As EventArgs) Handles SELECT_P.TextChanged
        '--------------------------------------------------------------
        ' jetzt die Tabellen des Abfragedateinamens anpassen
        If iBSStr(SELECT_P.Value).Trim.ToLower = "dbibs" Or iBSStr(SELECT_P.Value).Trim.ToLower = "kaibs" Then
            ' Clearing first drops any statements that earlier runs added to the history, so the
            ' list holds just these four presets.
            SELECT_E.Items.Clear()
            SELECT_E.Items.Add("SELECT NUMMER,KUBEZ1 FROM KABPRO WHERE FIRMA = 98 ORDER BY NUMMER")
            SELECT_E.Items.Add("UPDATE KABPRO SET USTNR = ??? WHERE NUMMER >= '2' AND NUMMER <= '2ZZZZZZ' AND USTNR = ???")
            SELECT_E.Items.Add("UPDATE KABPRO SET ZB = ??? WHERE NUMMER >= '2' AND NUMMER <= '2ZZZZZZ' AND ZB = ???")
            SELECT_E.Items.Add("SELECT DISTINCT kaibs.kabpro.nummer,kaibs.kabpro.baufuehrer from KAIBS.KABPRO where kaibs.kabpro.baufuehrer is not null")
            SELECT_P.Appearance.BackColor = Color.LightGreen
            SELECT_E.Enabled = True
            SELECT_B.Enabled = True
            ' This preset is put in as the editable text, so Enter can run it at once.
            SELECT_E.Text = "select nummer,kubez1 from kabpro where firma = 98 order by nummer"
            SELECT_E.Focus()
        End If

    End Sub

    Private Sub SELECT_P_KeyDown(sender As Object, e As KeyEventArgs) Handles SELECT_P.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            ' Enter and Return share one key value, so this case matches the Enter key. The other
            ' listed keys have empty branches and do nothing.
            Case Keys.Enter Or Keys.Return
                SELECT_P.Focus()
            Case Keys.F16
            Case Keys.End
        End Select

    End Sub

    Private Sub SELECT_P_Leave(sender As Object, e As EventArgs) Handles SELECT_P.Leave
        ' This uses the same exact-match test as TextChanged. A valid schema keeps the green
        ' background; anything else gets the normal display colors. The foreground color is the
        ' same in both cases.
        If iBSStr(SELECT_P.Value).Trim.ToLower = "dbibs" Or iBSStr(SELECT_P.Value).Trim.ToLower = "kaibs" Then
            SELECT_P.Appearance.ForeColor = FARBE_ANZ_V
            SELECT_P.Appearance.BackColor = Color.LightGreen
        Else
            SELECT_P.Appearance.ForeColor = FARBE_ANZ_V
            SELECT_P.Appearance.BackColor = FARBE_ANZ_H
        End If
    End Sub

    Private Sub SELECT_E_Enter(sender As Object, e As EventArgs) Handles SELECT_E.Enter
        SELECT_E.ForeColor = FARBE_AKT_V
        SELECT_E.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Select...")
        Refresh()
    End Sub

    Private Sub SELECT_E_KeyDown(sender As Object, e As KeyEventArgs) Handles SELECT_E.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            ' Moving focus to SELECT_B first fires SELECT_E's Leave handler, which resets its
            ' colors before the statement runs.
            Case Keys.Enter Or Keys.Return
                SELECT_B.Focus()
                SELECT_B.PerformClick()
            Case Keys.F16
            Case Keys.End
        End Select

    End Sub

    Private Sub SELECT_E_Leave(sender As Object, e As EventArgs) Handles SELECT_E.Leave
        SELECT_E.ForeColor = FARBE_ANZ_V
        SELECT_E.BackColor = FARBE_ANZ_H
    End Sub

    Private Sub SELECT_B_Click(sender As Object, e As EventArgs) Handles SELECT_B.Click
        Dim SQLADAP = New Odbc.OdbcDataAdapter
        Dim SQLTAB = New DataTable
        Dim SQLCMD = New Odbc.OdbcCommand
        Dim i As Integer = 0
        Dim COMMA, FELDTEXT, FELDINHALT As String
        Dim LN As Integer

        ' Only a completely empty text is refused here; whitespace alone goes on to execution and
        ' fails there.
        If SELECT_E.Text = "" Then
            ' ASKText is rebuilt from empty on each message. T0 to T5 hold text lines, B0 to B5
            ' hold button captions, and BI is set before DollarStatus is reset and ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben kein Kommando eingegeben!")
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

            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0

            ASK()

            SELECT_B.Focus()

            Exit Sub
        End If

        iBS_SetStatusText("Ausführung aktiv...")
        Refresh()
        Cursor.Current = Cursors.WaitCursor()

        Try
            SQLCMD.Parameters.Clear()

            ' Here a substring test is used instead of the exact match used in TextChanged, so any
            ' text containing "kaibs" picks cnnPGMKAIBS. Everything else, including a blank field,
            ' uses cnnPGMDBIBS.
            If SELECT_P.Text.ToLower.IndexOf("kaibs") >= 0 Then SQLCMD.Connection = cnnPGMKAIBS Else SQLCMD.Connection = cnnPGMDBIBS
            SQLCMD.CommandText = SELECT_E.Text
            SQLCMD.CommandType = CommandType.Text
            SQLADAP.SelectCommand = SQLCMD
            ' The statement kind is chosen by whether "select" appears anywhere in the text.
            ' "UPDATE KABPRO SET ZB = 1 WHERE ..." runs as a non-query, with i set to the affected
            ' row count. A statement that contains "select" anywhere, for example inside a
            ' subquery, goes through Fill instead. The same test is repeated after the Try block
            ' to pick the report.
            If SELECT_E.Text.ToLower.IndexOf("select") < 0 Then
                i = SQLCMD.ExecuteNonQuery   '-> Execute
            Else
                SQLTAB = New DataTable
                SQLADAP.Fill(SQLTAB)
            End If

        Catch ex As Exception

            ' On any failure the message shows the statement and the chosen tablespace. The status
            ' text and cursor are reset here because the Exit Sub skips the resets below.
            ASKText = ""
            PutItemID(ASKText, "T0", "Exception bei der Ausführung!?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Anweisung: " & SELECT_E.Text)
            PutItemID(ASKText, "T3", "")
            If SELECT_P.Text.ToLower.IndexOf("kaibs") >= 0 Then PutItemID(ASKText, "T4", "TableSpace: KAIBS") Else PutItemID(ASKText, "T4", "TableSpace: DBIBS")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0

            ASK()

            iBS_SetStatusText("")
            Refresh()
            Cursor.Current = Cursors.Default()

            Exit Sub
        Finally
        End Try

        iBS_SetStatusText("")

        Refresh()
        Cursor.Current = Cursors.Default()


        ' This is the same "select" test as before execution, so it still matches the branch that
        ' ran.
        If SELECT_E.Text.ToLower.IndexOf("select") < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & i & "' Datensätze geändert!")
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

            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0

            ASK()

            ' A statement that ran without error is appended to the drop-down as history. Running
            ' it again appends it again.
            SELECT_E.Items.Add(SELECT_E.Text)
        Else

            ' An empty result shows a message and returns before the history add, so queries that
            ' match no rows are not kept.
            If SQLTAB.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurde kein Datensatz gefunden!?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Anweisung: " & SELECT_E.Text)
                PutItemID(ASKText, "T3", "")
                If SELECT_P.Text.ToLower.IndexOf("kaibs") >= 0 Then PutItemID(ASKText, "T4", "TableSpace: KAIBS") Else PutItemID(ASKText, "T4", "TableSpace: DBIBS")
                PutItemID(ASKText, "T5", "")

                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")

                PutItemID(ASKText, "BI", "!")

                DollarStatus = 0

                ASK()

                Exit Sub
            End If

            SELECT_E.Items.Add(SELECT_E.Text)

            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & SQLTAB.Rows.Count & "' Datensätze gelesen.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            ' The message offers OK and "Nur Protokoll". If ASK leaves DollarStatus at 1, the rows
            ' go to the grid; any other value writes the protocol file instead.
            PutItemID(ASKText, "B1", "Nur Protokoll")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0

            ASK()

            If DollarStatus = 1 Then

                '--------------------------------------------------------------------------------
                ' ab geht es Select mit Grid
                '--------------------------------------------------------------------------------

                Dim dtSQL = New DataTable
                Dim drSQL = dtSQL.NewRow

                dtSQL = New DataTable("SQL")

                ' The grid shows one TEXT column. Each result row is flattened into one string.
                dtSQL.Columns.Add("TEXT", GetType(String))

                Try
                    FELDTEXT = ""
                    FELDINHALT = ""

                    ' This builds the header line from column names, each followed by "|". For
                    ' example, columns NUMMER and KUBEZ1 give "NUMMER|KUBEZ1|". A failure here is
                    ' ignored, and the header row is simply missing.
                    For m As Integer = 0 To SQLTAB.Columns.Count - 1
                        FELDINHALT = SQLTAB.Columns(m).ColumnName
                        If FELDTEXT = "" Then FELDTEXT = FELDINHALT & "|" Else FELDTEXT &= FELDINHALT & "|"
                    Next
                    drSQL = dtSQL.NewRow
                    drSQL.Item("TEXT") = FELDTEXT
                    dtSQL.Rows.Add(drSQL)

                Catch ex As Exception

                End Try

                Try
                    For m As Integer = 0 To SQLTAB.Rows.Count - 1
                        LN = 0
                        COMMA = ""
                        For LN = 0 To SQLTAB.Rows(m).ItemArray.Length - 1
                            ' Values are trimmed and joined with " • ". While nothing non-blank
                            ' has been collected yet, each value replaces COMMA, so leading blanks
                            ' vanish. After that, a blank shows as "___". For example, ("", "A",
                            ' "") becomes "A • ___".
                            If iBSStr(COMMA).Trim = "" Then
                                COMMA = iBSStr(SQLTAB.Rows(m).ItemArray(LN)).Trim
                            Else
                                If iBSStr(SQLTAB.Rows(m).ItemArray(LN)).Trim = "" Then COMMA &= " • ___" Else COMMA &= " • " & iBSStr(SQLTAB.Rows(m).ItemArray(LN)).Trim
                            End If
                        Next
                        drSQL = dtSQL.NewRow
                        drSQL.Item("TEXT") = COMMA
                        dtSQL.Rows.Add(drSQL)
                    Next
                Catch ex As Exception
                    ' An error here is logged through Fehlermeldung, and the rows built up to that
                    ' point are still shown.
                    Dim NewError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                End Try

                SQLANZ.DataSource = dtSQL
                SQLANZ.Visible = True

                ' The result grid takes over the form: every group box listed here and F2, F11 and
                ' F12 are hidden, and only F7 stays visible among these keys.
                GB_PRAD.Visible = False
                GB_PRWG.Visible = False
                GB_PROJEKT.Visible = False
                GB_STAMM.Visible = False
                GB_PROTO.Visible = False
                GB_PLANER.Visible = False
                GB_KAVOR.Visible = False
                GB_XR.Visible = False

                F2.Visible = False
                F7.Visible = True
                F11.Visible = False
                F12.Visible = False

            Else

                '--------------------------------------------------------------------------------
                ' Ausgabe der gelesenen Daten im Protokoll
                '--------------------------------------------------------------------------------

                dtPROTO = New DataTable("PROTO")

                ' dtPROTO and drPROTO are assigned here, not declared, so this replaces the
                ' form-level table with a fresh one.
                dtPROTO.Columns.Add("TEXT", GetType(String))

                drPROTO = dtPROTO.NewRow

                ' The statement line ends with two line breaks. Because each row also gets one
                ' when the file is written, three line breaks follow it in the file.
                drPROTO.Item("TEXT") = "Ausführung von: '" & SELECT_E.Text & "'" & vbNewLine & vbNewLine
                dtPROTO.Rows.Add(drPROTO)

                FELDTEXT = ""
                FELDINHALT = ""
                For m As Integer = 0 To SQLTAB.Columns.Count - 1
                    FELDINHALT = SQLTAB.Columns(m).ColumnName
                    If FELDTEXT = "" Then FELDTEXT = FELDINHALT & "|" Else FELDTEXT &= FELDINHALT & "|"
                Next
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("TEXT") = FELDTEXT
                dtPROTO.Rows.Add(drPROTO)

                COMMA = ""

                For m As Integer = 0 To SQLTAB.Rows.Count - 1
                    COMMA = ""
                    For z As Integer = 0 To SQLTAB.Columns.Count - 1
                        Try
                            ' Each cell is converted to String when assigned. Unlike the grid, the
                            ' value is not trimmed. A value that cannot convert, such as a
                            ' database null, falls into the Catch.
                            FELDINHALT = SQLTAB.Rows(m).Item(z)
                        Catch ex As Exception
                            FELDINHALT = " "
                            ' The placeholder starts at one space and grows until it is as wide as
                            ' the column name. For example, NUMMER gives six spaces, so the column
                            ' still lines up with the header.
                            Do Until FELDINHALT.Length >= SQLTAB.Columns(z).ColumnName.Length
                                FELDINHALT &= " "
                            Loop
                        End Try
                        If COMMA = "" Then COMMA = FELDINHALT & "|" Else COMMA &= FELDINHALT & "|"
                    Next

                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = COMMA
                    dtPROTO.Rows.Add(drPROTO)

                Next

                '--------------------------------------------------------------------------------
                ' Daten Ausgabe im Protokoll (Editor notepad.exe)
                Dim FILENAME As String = TMPDIR & "\SELECT_" & AppVar.BENUTZER & ".txt"
                ' File.CreateText overwrites any earlier file of this name, so each user keeps
                ' only their latest result in TMPDIR.
                Dim sw As StreamWriter = File.CreateText(FILENAME)
                Dim r2 As DataRow

                For Each r2 In dtPROTO.Rows
                    sw.Write(r2("TEXT") & vbNewLine)
                Next
                sw.Close()

                Try
                    ' notepad++.exe is tried first, with notepad.exe as the fallback. The message
                    ' appears only when neither can be started; the file is already written by
                    ' then.
                    Process.Start("notepad++.exe", FILENAME)
                Catch ex As Exception
                    Try
                        Process.Start("notepad.exe", FILENAME)
                    Catch ex2 As Exception

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Editor (=notepad.exe) zum Anzeigen der Daten wurde nicht gefunden!?")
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

                        PutItemID(ASKText, "BI", "!")

                        DollarStatus = 0

                        ASK()
                    End Try
                End Try

            End If

        End If

    End Sub

End Class
