' Loads project records from the KABPRO table over ODBC into a DataTable, prepares each row for
' display and binds the result to the PRANZ grid, with handlers for keyboard navigation and row
' activation in that grid. L_PR_LIST picks one of several query variants from form state: the
' pr_nuka flag, the search text in SUEIN, the status filters pr_sta2 and pr_sta1, and the number
' ranges pr_von1/pr_bis1 and pr_von2/pr_bis2. It fills the shared dtKABPRO through daKABPRO and
' rewrites or adds columns row by row, using dtKASPST to look up status descriptions. L_PB_ANZ and
' UPB report progress while this runs. The grid handlers share SUEIN and the StartMerker and
' ScrollenAktiv flags with the rest of the form.
Imports GL
Imports GL.GLModule
Imports System.Data.Odbc
Imports System.Data.Sql
Imports System.Security.Cryptography
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win

Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen"
#Region "PRANZ"

#End Region 'PRLIST Variablen

#Region "PRLIST Subs"

#Region "L_PR_LIST"
    ''' <summary>
    ''' Rebuilds the project list from scratch on every call: choose the query, fill a fresh
    ''' dtKABPRO, convert and extend each row, then bind it to PRANZ, which is hidden while this
    ''' runs.
    ''' </summary>
    Private Sub L_PR_LIST()

        ' While tsm_PRLIST is checked nothing is reloaded, and the grid keeps whatever data it
        ' already shows.
        If tsm_PRLIST.Checked = True Then
            Exit Sub
        End If

        ' Refresh repaints the form so the status text is visible before the blocking database
        ' call starts.
        Me.iBS_SetStatusText("Datenbankabfrage aktiv...")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        PRANZ.DataSource = Nothing
        PRANZ.Hide()

        ' ODBC text commands bind "?" placeholders by position, so parameters must be added in the
        ' same order as the question marks; the names passed to Add are only labels, which is why
        ' repeated or differing names such as NUMMER or KALULATOR have no effect.
        Dim cmdKABPRO As New OdbcCommand

        cmdKABPRO.Parameters.Clear()
        cmdKABPRO.Connection = cnnPGMKAIBS

        ' The pr_nuka variant takes precedence over the search text and returns only projects
        ' whose KALKULATOR or BAUFUEHRER equals the current user, sorted with the latest
        ' submission first.
        If pr_nuka = True Then
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE " & _
                                        "FIRMA = ? AND " & _
                                        "NUMMER > ? AND " & _
                                        "(KALKULATOR = ? OR BAUFUEHRER = ?) AND " & _
                                        "SUBMISSION > ? " & _
                                        "ORDER BY SUBMISSION DESC, NUMMER ASC"
            cmdKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmdKABPRO.Parameters.Add("KALULATOR", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKABPRO.Parameters.Add("BAUFUEHRER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKABPRO.Parameters.Add("SUBMISSION", OdbcType.Date).Value = "01.01.0001"

        ElseIf SUEIN.Value <> "" Then
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE " & _
                                        "FIRMA = ? AND " & _
                                        "(LOWER(NUMMER) LIKE ? OR LOWER(KUBEZ1) LIKE ? OR LOWER(KUBEZ2) LIKE ? OR LOWER(KUBEZ3) LIKE ? OR LOWER(BAUHERR) LIKE ?) " & _
                                        "ORDER BY NUMMER ASC"

            cmdKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
            cmdKABPRO.Parameters.Add("KUBEZ1", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
            cmdKABPRO.Parameters.Add("KUBEZ2", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
            cmdKABPRO.Parameters.Add("KUBEZ3", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
            cmdKABPRO.Parameters.Add("BAUHERR", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
        Else

            ' A non-empty pr_sta2 excludes that one status across all numbers of the firm; pr_sta1
            ' and the ranges are then ignored.
            If pr_sta2 <> "" Then
                cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE " & _
                    "FIRMA = ? AND " & _
                    "NUMMER > ? AND " & _
                    "STATUS <> ? " & _
                    "ORDER BY NUMMER ASC"

                cmdKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                cmdKABPRO.Parameters.Add("STATUS", OdbcType.Char).Value = pr_sta2

            Else
                ' Without pr_sta1, a pr_bis1 of "zzzzzzzzzz" loads the whole firm; otherwise two
                ' ranges are ORed, so von1 "100", bis1 "199", von2 "500", bis2 "599" keeps numbers
                ' in either range, compared as text.
                Select Case pr_sta1
                    Case ""
                        If pr_bis1 = "zzzzzzzzzz" Then
                            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE " &
                                                "FIRMA = ?  " &
                                                "ORDER BY NUMMER"
                            cmdKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        Else
                            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE " & _
                                                    "FIRMA = ? AND " &
                                                    "((NUMMER >= ? AND NUMMER <= ?) OR " &
                                                    "(NUMMER >= ? AND NUMMER <= ?)) " &
                                                    "ORDER BY NUMMER"
                            cmdKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von1
                            cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis1
                            cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von2
                            cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis2
                        End If

                    ' Any other pr_sta1 keeps the same two number ranges and additionally requires
                    ' that exact status.
                    Case Else
                        cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE " & _
                                        "FIRMA = ? AND " & _
                                        "((NUMMER >= ? AND NUMMER <= ?) OR " & _
                                        "(NUMMER >= ? AND NUMMER <= ?)) AND " & _
                                        "(STATUS = ?) " & _
                                        "ORDER BY NUMMER"

                        cmdKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von1
                        cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis1
                        cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von2
                        cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis2
                        cmdKABPRO.Parameters.Add("STATUS", OdbcType.Char).Value = pr_sta1
                End Select
            End If
        End If

        Try
            cmdKABPRO.CommandType = CommandType.Text

            daKABPRO.SelectCommand = cmdKABPRO
            ' A new table is needed on each call because the extra display columns are added
            ' below, and adding them a second time to the same table would collide with the
            ' existing names.
            dtKABPRO = New DataTable
            Try
                ' If the fill fails, the error is shown through Fehlermeldung and the method ends
                ' at once.
                daKABPRO.Fill(dtKABPRO)
            Catch ex As Exception
                Dim FE As New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            End Try

            ' No rows: only text T0 and button B0 "OK" are set; all other slots are cleared before
            ' ASK shows the message, and focus returns to the search field for a new entry.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Projekt mit dem Suchbegriff '" & SUEIN.Value & "' " &
                    "gefunden, oder der Projektfilter [-->Projekte suchen] zu streng!")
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
                SUEIN.Focus()
                Exit Sub
            Else
                ' The progress bar is started with the row count, and hits keeps that count for
                ' other code.
                L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
                hits = dtKABPRO.Rows.Count
            End If

            Dim A As Integer
            Dim B As String
            Dim C As Integer
            Dim D As String
            Dim E As Integer
            Dim F As String
            Dim PB As Integer

            A = 0
            B = ""
            C = 0
            D = ""
            E = 0
            F = ""
            PB = 0

            Dim G As Date

            ' These columns are computed per row below; AKTPRO is only created here, not filled.
            dtKABPRO.Columns.Add("AKTPRO", GetType(String))
            dtKABPRO.Columns.Add("ALL", GetType(String))
            dtKABPRO.Columns.Add("UHR", GetType(String))
            dtKABPRO.Columns.Add("ASUMME", GetType(String))
            dtKABPRO.Columns.Add("ANLAGE", GetType(Date))

            ' The progress step interval grows with the row count: 250 rows uses i Mod 50, giving
            ' steps at rows 50, 100, 150 and 200. Below 50 rows A is always 0, so every row after
            ' the first steps the bar.
            For i As Integer = 0 To dtKABPRO.Rows.Count - 1
                If dtKABPRO.Rows.Count < 50 Then
                    A = 0
                ElseIf dtKABPRO.Rows.Count < 100 Then
                    A = i Mod 10
                ElseIf dtKABPRO.Rows.Count < 500 Then
                    A = i Mod 50
                ElseIf dtKABPRO.Rows.Count < 1000 Then
                    A = i Mod 100
                ElseIf dtKABPRO.Rows.Count < 2000 Then
                    A = i Mod 200
                ElseIf dtKABPRO.Rows.Count < 3000 Then
                    A = i Mod 300
                ElseIf dtKABPRO.Rows.Count < 4000 Then
                    A = i Mod 400
                ElseIf dtKABPRO.Rows.Count < 5000 Then
                    A = i Mod 500
                Else
                    A = i Mod 1000
                End If
                If A = 0 And i > 0 Then
                    UPB.PerformStep()
                    Me.iBS_SetStatusText("Einlesen der Projekte " &
                                         "['" & CStr(i) & "' von'" & CStr(dtKABPRO.Rows.Count) & "'] aktiv...")
                    Me.Refresh()
                End If

                ' A non-empty STATUS code is replaced by its BEZEICHNUNG through a linear search
                ' of dtKASPST on trimmed values; a code without a match stays unchanged.
                If iBSStr(dtKABPRO.Rows(i).Item("STATUS")).Trim = "" Then
                    'OK
                Else
                    For k As Integer = 0 To dtKASPST.Rows.Count - 1
                        If iBSStr(dtKABPRO.Rows(i).Item("STATUS")).Trim = iBSStr(dtKASPST.Rows(k).Item("STATUS")).Trim Then
                            dtKABPRO.Rows(i).Item("STATUS") =
                            iBSStr(dtKASPST.Rows(k).Item("BEZEICHNUNG")).Trim
                            Exit For
                        End If
                    Next
                End If

                ' Trimming removes padding from the stored text, so the grid and the combined ALL
                ' search column contain no trailing blanks.
                dtKABPRO.Rows(i).Item("NUMMER") = iBSStr(dtKABPRO.Rows(i).Item("NUMMER")).Trim
                dtKABPRO.Rows(i).Item("KUBEZ1") = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ1")).Trim
                dtKABPRO.Rows(i).Item("KUBEZ2") = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ2")).Trim
                dtKABPRO.Rows(i).Item("KUBEZ3") = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ3")).Trim
                dtKABPRO.Rows(i).Item("KALKULATOR") = iBSStr(dtKABPRO.Rows(i).Item("KALKULATOR")).Trim
                dtKABPRO.Rows(i).Item("BAUFUEHRER") = iBSStr(dtKABPRO.Rows(i).Item("BAUFUEHRER")).Trim
                dtKABPRO.Rows(i).Item("GRUPPE") = iBSStr(dtKABPRO.Rows(i).Item("GRUPPE")).Trim
                ' KALKULIERT becomes display text with two decimals and grouping, so 1234567.5
                ' gives "1,234,567.50", shown with the current culture's separators.
                dtKABPRO.Rows(i).Item("ASUMME") =
                iBSDec(dtKABPRO.Rows(i).Item("KALKULIERT")).ToString("###,###,##0.00")

                Try
                    Try
                        ' SUBMISSION is normalised to a Date; the placeholder days 01.01.0001 and
                        ' 01.01.1900, as well as values that cannot be converted, become DBNull so
                        ' the grid shows an empty cell.
                        G = CDate(dtKABPRO.Rows(i).Item("SUBMISSION"))
                        dtKABPRO.Rows(i).Item("SUBMISSION") = G

                        If dtKABPRO.Rows(i).Item("SUBMISSION") = "01.01.0001" Then
                            dtKABPRO.Rows(i).Item("SUBMISSION") = DBNull.Value
                        ElseIf dtKABPRO.Rows(i).Item("SUBMISSION") = "01.01.1900" Then
                            dtKABPRO.Rows(i).Item("SUBMISSION") = DBNull.Value
                        End If

                    Catch ex As Exception
                        dtKABPRO.Rows(i).Item("SUBMISSION") = DBNull.Value
                    End Try
                Finally
                End Try

                Try
                    Try
                        ' The time is cut from fixed positions of the date text, assuming the
                        ' layout "dd.MM.yyyy HH:mm:ss": "… 14:30:00" gives "14:30". Any hour of
                        ' 00, including 00:45, gives an empty cell, and shorter text throws and
                        ' also gives an empty cell.
                        Dim s1 As String = iBSDate(dtKABPRO.Rows(i).Item("UHRZEIT")).ToString
                        If s1.Substring(11, 3) = "00:" Then
                            dtKABPRO.Rows(i).Item("UHR") = ""
                        Else
                            dtKABPRO.Rows(i).Item("UHR") = s1.Substring(11, 5)
                        End If
                    Catch ex As Exception
                        dtKABPRO.Rows(i).Item("UHR") = ""
                    End Try
                Finally
                End Try

                Try
                    Try
                        ' ANLAGE receives the creation date from DAT_ANL, with the same
                        ' placeholder and conversion-error handling as SUBMISSION.
                        dtKABPRO.Rows(i).Item("ANLAGE") = CDate(dtKABPRO.Rows(i).Item("DAT_ANL"))
                        If dtKABPRO.Rows(i).Item("ANLAGE") = "01.01.0001" Then
                            dtKABPRO.Rows(i).Item("ANLAGE") = DBNull.Value
                        ElseIf dtKABPRO.Rows(i).Item("ANLAGE") = "01.01.1900" Then
                            dtKABPRO.Rows(i).Item("ANLAGE") = DBNull.Value
                        End If
                    Catch ex As Exception
                        dtKABPRO.Rows(i).Item("ANLAGE") = DBNull.Value
                    End Try
                Finally
                End Try

                'Suchfeld
                dtKABPRO.Rows(i).Item("ALL") = dtKABPRO.Rows(i).Item("NUMMER") & dtKABPRO.Rows(i).Item("KUERZEL") & dtKABPRO.Rows(i).Item("KUBEZ1") & dtKABPRO.Rows(i).Item("KUBEZ2") & dtKABPRO.Rows(i).Item("KUBEZ3") & dtKABPRO.Rows(i).Item("KALKULATOR") & dtKABPRO.Rows(i).Item("BAUFUEHRER") & dtKABPRO.Rows(i).Item("BAUHERR") & dtKABPRO.Rows(i).Item("KOSTENSTELLE") & dtKABPRO.Rows(i).Item("GRUPPE")
            Next i

            If E > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", CStr(E) & " fehlende Anschriften [-->Bauherren] gefunden")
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
            End If
            ' The table is bound only after every row has been processed, so the grid receives the
            ' finished values in one step.
            PRANZ.DataSource = dtKABPRO
            Me.iBS_SetStatusText("Fertig")
            Me.Refresh()
            PRANZ.Show()
            PRANZ.Focus()

        Catch ex As Exception
            ' The error path restores the cursor, closes the progress display and shows the grid
            ' that was hidden at the start before reporting the error.
            System.Windows.Forms.Cursor.Current = Cursors.Arrow
            L_PB_ANZ("AUS", 0)
            Me.iBS_SetStatusText("")
            PRANZ.Show()
            Dim FE As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            'Hopefully not needed but better safe than sorry
            If cmdKABPRO IsNot Nothing Then
                cmdKABPRO.Dispose()
            End If
        End Try
        ' Cursor and progress bar are reset here when the method reaches the end without an early
        ' exit, and in the outer Catch on an error.
        System.Windows.Forms.Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub 'L_PR_LIST
#End Region 'L_PR_LIST

#End Region 'PR_LISTSubs

#End Region 'Variablen

#Region "PR_List Events"

#Region "PRANZ_KEYDOWN"
    ''' <summary>
    ''' Does nothing while StartMerker is set; otherwise it maps the navigation keys to grid
    ''' actions. Setting Handled stops the grid from moving a second time on its own, and Enter is
    ''' swallowed without any action.
    ''' </summary>
    Private Sub PRANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles PRANZ.KeyDown
        If StartMerker = True Then
            Exit Sub
        End If

        Select Case e.KeyValue
            Case 38 '  Pfeiltaste hoch
                PRANZ.PerformAction(UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case 40 '  Pfeiltaste runter
                PRANZ.PerformAction(UltraGridAction.NextRow, False, False)
                e.Handled = True
            Case 39 'Pfeiltaste rechts
                PRANZ.PerformAction(UltraGridAction.NextColumn, False, False)
                e.Handled = True
            Case 37 'Pfeiltaste links
                PRANZ.PerformAction(UltraGridAction.PrevColumn, False, False)
                e.Handled = True
            Case 34 ' Bild down
                PRANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case 33 'Bild Up
                PRANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case 36 'Pos 1
                PRANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True
            Case 35 'Ende
                PRANZ.PerformAction(UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True
            Case 13 'Enter
                e.Handled = True
        End Select
    End Sub
#End Region 'PRANZ_KeyDown

#Region "PRANZ_AFTERROWREGIONSCROLL"
    Private Sub PRANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles PRANZ.AfterRowRegionScroll
        ' Records that the grid has been scrolled; nothing here resets the flag.
        ScrollenAktiv = True
    End Sub
#End Region 'PRANZ_AFTERROWREGIONSCROLL

#Region "PRANZ_AFTERROWACTIVATE"
    ''' <summary>
    ''' If search text is present, activating a row deactivates the first row and clears SUEIN, so
    ''' the next list load uses the filter variants instead of the search query; otherwise the
    ''' activated project is passed on through L_PR_AKT("N").
    ''' </summary>
    Private Sub PRANZ_AfterRowActivate(sender As Object, e As System.EventArgs) Handles PRANZ.AfterRowActivate
        If StartMerker = True Then
            Exit Sub
        End If

        If SUEIN.Value <> "" Then
            PRANZ.Rows(0).Activated = False
            SUEIN.Value = ""
        Else
            L_PR_AKT("N")
        End If
    End Sub
#End Region 'PRANZ_AFTERROWACTIVATE


#End Region 'PR_List Events

End Class
