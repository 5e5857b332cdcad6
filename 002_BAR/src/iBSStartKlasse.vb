' Runs database check scripts on a background worker and logs each statement it executes. CheckDB
' starts the worker, and its DoWork handler picks file patterns by AppVar.DBIBS_DBTYP, lists
' matching files in the SQL folder under KA_HOME and runs them in name order. Each file's text is
' split at semicolons, leading "--" comment lines are stripped, and every remaining statement runs
' through ExecuteNonQuery on a connection opened for that file. DBIBS scripts run first against
' cnnStrgDBIBS, then GEIBS scripts against cnnStrgKAIBS, with each statement logged as a row in
' the BGWAktion table of AppVar.dsiBS.
Imports System.Data
Imports System.Data.Odbc
Imports GL
Imports GridDarstellung

Public Class iBSStartKlasse

    Private AppVar As New AppVariable

    ''' <summary>
    ''' Declared WithEvents so that BGW_DoWork is attached through its Handles clause; CheckDB
    ''' replaces this instance on every call.
    ''' </summary>
    Private WithEvents BGW As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Appends a log row marked AKTIV with the time, program and statement text, and hands it back
    ''' through the ByRef argument; on any failure the argument becomes Nothing, so callers must
    ''' check it before writing RESULT or AKTIV.
    ''' </summary>
    Private Sub Neue_BGWAktion(ByRef ue_drBGWAktion As DataRow, ByVal ue_AKTION As String, ByVal ue_ZUSATZ As String)
        Try
            ue_drBGWAktion = AppVar.dsiBS.Tables("BGWAktion").NewRow
            ue_drBGWAktion("AKTIV") = True
            ue_drBGWAktion("DATUMZEIT") = Now
            ue_drBGWAktion("PGM") = "Start " & AppVar.VERFAHREN
            ue_drBGWAktion("AKTION") = ue_AKTION
            ue_drBGWAktion("ZUSATZ") = ue_ZUSATZ
            AppVar.dsiBS.Tables("BGWAktion").Rows.Add(ue_drBGWAktion)
        Catch ex As Exception
            ue_drBGWAktion = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sets BackgroundAktiv and returns at once while the scripts run on the worker thread.
    ''' </summary>
    Public Sub CheckDB()
        AppVar.BackgroundAktiv = True
        BGW = New System.ComponentModel.BackgroundWorker
        ' Must be True, because DoWork calls ReportProgress, which raises
        ' InvalidOperationException otherwise.
        BGW.WorkerReportsProgress = True
        BGW.RunWorkerAsync()
    End Sub

    Private Sub BGW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork

        Dim ladb As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim drBGWAktion As DataRow = Nothing

        Dim dtFiles As New System.Data.DataTable
        Dim dvFiles As New System.Data.DataView(dtFiles)

        Dim dr As DataRow

        Dim Dateiname As String
        Dim SQLAnweisung As String

        Dim suchmaske As String
        Dim suchmaske_ki As String

        ' For any database type other than MSS or ORACLE the worker ends without running a script.
        If AppVar.DBIBS_DBTYP = "MSS" Then
            suchmaske = "DBIBS-MSS*.SQL"
            suchmaske_ki = "GEIBS-MSS*.SQL"
        ElseIf AppVar.DBIBS_DBTYP = "ORACLE" Then
            suchmaske = "DBIBS-ORACLE*.SQL"
            suchmaske_ki = "GEIBS-ORACLE*.SQL"
        Else
            Exit Sub
        End If

        dtFiles.Columns.Add("DATEINAME", GetType(System.String))

        ' The view is live, so rows added later appear in it sorted; since every path shares one
        ' folder, DBIBS-MSS-001.SQL runs before DBIBS-MSS-002.SQL.
        dvFiles.Sort = "DATEINAME asc"
        dtFiles.Rows.Clear()

        ' Errors while listing, such as a missing SQL folder, are swallowed and leave the list
        ' empty or partial.
        Try
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(AppVar.KA_HOME & "\SQL", _
                                                                            FileIO.SearchOption.SearchTopLevelOnly, _
                                                                            suchmaske)
                dr = dtFiles.NewRow
                dr("DATEINAME") = foundFile
                dtFiles.Rows.Add(dr)
            Next
        Catch ex As Exception

        End Try

        For i As Integer = 0 To dvFiles.Count - 1
            Dateiname = dvFiles(i)("DATEINAME").ToString()
            Try
                ' An unreadable file becomes an empty string, which the blank check below skips.
                SQLAnweisung = My.Computer.FileSystem.ReadAllText(Dateiname)
            Catch ex As Exception
                SQLAnweisung = ""
            End Try

            If SQLAnweisung.Trim <> "" Then

                ' An exception from Open is not caught here; it leaves DoWork and the remaining
                ' files do not run.
                ladb = New OdbcConnection
                ladb.ConnectionString = AppVar.cnnStrgDBIBS
                ladb.Open()

                cmd = New OdbcCommand
                cmd.Connection = ladb

                Do
                    Dim SQLAnweisungEinzel As String
                    Dim pos As Integer

                    ' Takes the text before the first semicolon as one statement, e.g. "CREATE x;
                    ' INSERT y" gives "CREATE x" and leaves " INSERT y"; a last piece without a
                    ' semicolon is taken whole and ends the loop.
                    pos = InStr(SQLAnweisung, ";")
                    If pos > 0 Then
                        SQLAnweisungEinzel = Mid(SQLAnweisung, 1, pos - 1).Trim
                        SQLAnweisung = Mid(SQLAnweisung, pos + 1)
                    Else
                        SQLAnweisungEinzel = SQLAnweisung.Trim
                        SQLAnweisung = ""
                    End If

                    ' Removes leading comment lines: "-- note" & CRLF & "UPDATE t" becomes "UPDATE
                    ' t"; a comment with no CRLF after it empties the statement.
                    While InStr(SQLAnweisungEinzel, "--") = 1
                        pos = InStr(SQLAnweisungEinzel, vbCrLf)
                        If pos = 0 Then
                            SQLAnweisungEinzel = ""
                        Else
                            SQLAnweisungEinzel = Mid(SQLAnweisungEinzel, pos + 2).Trim
                        End If
                    End While

                    ' Empty pieces, such as the one after a trailing semicolon, are skipped.
                    If SQLAnweisungEinzel <> "" And Mid(SQLAnweisungEinzel, 1, 2) <> "--" Then
                        Try
                            BGW.ReportProgress(1, "Führe Datenbankprüfung (DBIBS) durch ... ")
                            Call Neue_BGWAktion(drBGWAktion, SQLAnweisungEinzel, Dateiname)
                            cmd.CommandText = SQLAnweisungEinzel
                            cmd.CommandType = CommandType.Text
                            ' Zero sets no time limit, so long-running check scripts are not cut
                            ' off.
                            cmd.CommandTimeout = 0
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            ' A failing statement only records its message; the loop goes on with
                            ' the next statement of the same file.
                            If drBGWAktion IsNot Nothing Then drBGWAktion("RESULT") = ex.Message
                        Finally
                            ' Runs whether the statement succeeded or failed, so the log row never
                            ' stays active after the attempt.
                            If drBGWAktion IsNot Nothing Then drBGWAktion("AKTIV") = False
                        End Try
                    End If

                Loop While SQLAnweisung <> ""

                ' Each file gets its own connection and command, released here before the next
                ' file.
                If ladb IsNot Nothing Then
                    If ladb.State = ConnectionState.Open Then ladb.Close()
                    ladb.Dispose()
                End If

                If cmd IsNot Nothing Then
                    cmd.Dispose()
                End If

            End If
        Next

        ' Empties the table so the same sorted view can list the GEIBS files for the second pass.
        dtFiles.Rows.Clear()

        Try
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(AppVar.KA_HOME & "\SQL", _
                                                                            FileIO.SearchOption.SearchTopLevelOnly, _
                                                                            suchmaske_ki)
                dr = dtFiles.NewRow
                dr("DATEINAME") = foundFile
                dtFiles.Rows.Add(dr)
            Next
        Catch ex As Exception

        End Try

        For i As Integer = 0 To dvFiles.Count - 1
            Dateiname = dvFiles(i)("DATEINAME").ToString()
            Try
                SQLAnweisung = My.Computer.FileSystem.ReadAllText(Dateiname)
            Catch ex As Exception
                SQLAnweisung = ""
            End Try

            If SQLAnweisung.Trim <> "" Then

                ladb = New OdbcConnection
                ' The second pass differs from the first only in this connection string, the file
                ' pattern and the progress text.
                ladb.ConnectionString = AppVar.cnnStrgKAIBS
                ladb.Open()

                cmd = New OdbcCommand
                cmd.Connection = ladb

                Do
                    Dim SQLAnweisungEinzel As String
                    Dim pos As Integer

                    pos = InStr(SQLAnweisung, ";")
                    If pos > 0 Then
                        SQLAnweisungEinzel = Mid(SQLAnweisung, 1, pos - 1).Trim
                        SQLAnweisung = Mid(SQLAnweisung, pos + 1)
                    Else
                        SQLAnweisungEinzel = SQLAnweisung.Trim
                        SQLAnweisung = ""
                    End If

                    While InStr(SQLAnweisungEinzel, "--") = 1
                        pos = InStr(SQLAnweisungEinzel, vbCrLf)
                        If pos = 0 Then
                            SQLAnweisungEinzel = ""
                        Else
                            SQLAnweisungEinzel = Mid(SQLAnweisungEinzel, pos + 2).Trim
                        End If
                    End While

                    If SQLAnweisungEinzel <> "" And Mid(SQLAnweisungEinzel, 1, 2) <> "--" Then
                        Try
                            BGW.ReportProgress(1, "Führe Datenbankprüfung (GEIBS) durch ... ")
                            Call Neue_BGWAktion(drBGWAktion, SQLAnweisungEinzel, Dateiname)
                            cmd.CommandText = SQLAnweisungEinzel
                            cmd.CommandType = CommandType.Text
                            cmd.CommandTimeout = 0
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            If drBGWAktion IsNot Nothing Then drBGWAktion("RESULT") = ex.Message
                        Finally
                            If drBGWAktion IsNot Nothing Then drBGWAktion("AKTIV") = False
                        End Try
                    End If

                Loop While SQLAnweisung <> ""

                If ladb IsNot Nothing Then
                    If ladb.State = ConnectionState.Open Then ladb.Close()
                    ladb.Dispose()
                End If

                If cmd IsNot Nothing Then
                    cmd.Dispose()
                End If

            End If
        Next


    End Sub

    ''' <summary>
    ''' Creates a DB_Zugriff; an exception from its constructor is reported through GL.Fehlermeldung
    ''' with a stack trace that skips this method's frame, and does not reach the caller.
    ''' </summary>
    Public Sub CheckArchivSystem()
        Dim dbZugriff As DB_Zugriff

        Try
            dbZugriff = New DB_Zugriff
        Catch ex As Exception
            ' Fehlermeldung
            Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(1), ex, False, "")
        End Try

    End Sub


End Class
