' Loads the current firm's projects from table KABPRO into the PRANZ grid. L_PR_LIST picks one
' SELECT statement from the menu check states and the pr_* filter fields, binds its ODBC
' parameters and fills dtKABPRO through daKABPRO. It then cuts the result to 100 rows when that
' limit is chosen, adds display columns and turns status codes into descriptions from dtKASPST.
' Rows with an excluded status or group are marked deleted, and a DataView over the table is bound
' to the grid. Progress is shown through L_PB_ANZ and UPB, and F3, the cursor and the status text
' are reset at the end.
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Security.Cryptography
Imports System.Drawing
Imports Aloaha.CrystalReports
Imports System.Runtime

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm



#Region "Daten"
    ''' <summary>
    ''' Rebuilds the project list from scratch on each call: the grid is unbound and hidden, one
    ''' query is chosen by the branch order below, and the table is post-processed row by row before
    ''' being shown again through dvKABPRO.
    ''' </summary>
    Private Sub L_PR_LIST()

        ' With the project list switched off, only the progress bar is turned off and nothing is
        ' queried.
        If tsm_PRLIST.Checked = True Then
            L_PB_ANZ("AUS")
            Exit Sub
        End If

        Me.iBS_SetStatusText("Datenbankabfrage aktiv...")
        Me.Refresh()
        Cursor.Current = Cursors.WaitCursor

        ' Unbinding before the new fill keeps the grid from showing the old dtKABPRO while it is
        ' replaced.
        PRANZ.DataSource = Nothing
        PRANZ.Hide()

        Dim cmdSel As New Odbc.OdbcCommand

        ' ODBC binds parameters by position, not by name, so each Add below must follow the order
        ' of the ? marks in its CommandText; the names given to the parameters are not used for
        ' matching.
        cmdSel.Parameters.Clear()
        cmdSel.Connection = cnnPGMKAIBS

        'PUBLIC LET PER NUKA ##################################################################
        If pr_nuka = True Then
            ' pr_nuka takes precedence over every other filter and limits the list to projects
            ' where the current user (BENUTZER) is either KALKULATOR or BAUFUEHRER.
            If tsm_SUBSORT.Checked = True Then
                cmdSel.CommandText =
                    "SELECT * FROM KABPRO " &
                    "WHERE FIRMA = ? AND NUMMER > ? AND (KALKULATOR = ? OR BAUFUEHRER = ?) AND SUBMISSION > ? " &
                    "ORDER BY SUBMISSION DESC, NUMMER ASC"
                cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                ' NUMMER is compared as text, so "> '0'" drops rows whose number sorts at or below
                ' the string "0", such as empty numbers.
                cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                cmdSel.Parameters.Add("KALULATOR", Odbc.OdbcType.Char).Value = BENUTZER
                cmdSel.Parameters.Add("BAUFUEHRER", Odbc.OdbcType.Char).Value = BENUTZER
                ' The lowest date as the lower bound keeps only rows whose SUBMISSION lies after
                ' it, which is the condition for the submission sort.
                cmdSel.Parameters.Add("SUBMISSION", Odbc.OdbcType.Date).Value = "01.01.0001"
            Else
                cmdSel.CommandText =
                    "SELECT * FROM KABPRO " &
                    "WHERE FIRMA = ? AND NUMMER > ? AND (KALKULATOR = ? OR BAUFUEHRER = ?) " &
                    "ORDER BY NUMMER"
                cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                cmdSel.Parameters.Add("KALULATOR", Odbc.OdbcType.Char).Value = BENUTZER
                cmdSel.Parameters.Add("BAUFUEHRER", Odbc.OdbcType.Char).Value = BENUTZER
            End If
            'WENN GRUPPE VORHANDEN
        ElseIf tsm_ANZ_GR.Checked = True And pr_gruppe <> "" Then
            ' The group filter only applies when the group view is checked and a group name is
            ' set; otherwise the following branches are tried.
            cmdSel.CommandText =
                "SELECT * FROM KABPRO " &
                "WHERE FIRMA = ? AND NUMMER > ? AND GRUPPE = ? " &
                "ORDER BY NUMMER"
            cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmdSel.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = pr_gruppe
            'WENN SUBMISSION SORTIERT - VORRANG
        ElseIf tsm_SUBSORT.Checked = True Then
            cmdSel.CommandText =
                "SELECT * FROM KABPRO " &
                "WHERE FIRMA = ? AND NUMMER > ? AND SUBMISSION > ? " &
                "ORDER BY SUBMISSION DESC, NUMMER ASC"
            cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmdSel.Parameters.Add("SUBMISSION", Odbc.OdbcType.Date).Value = "01.01.0001"
            'WENN LIMIT GESETZT - VORRANG
        ElseIf tsm_ANZ_LI_100.Checked = True Or tsm_ANZ_LI_LJA.Checked = True Or tsm_ANZ_LI_LHJ.Checked = True Or tsm_ANZ_LI_LVJ.Checked = True Then
            ' The limit options all filter by creation date DAT_ANL, newest first, so that the
            ' 100-row cut further down keeps the newest projects.
            cmdSel.CommandText =
                "SELECT * FROM KABPRO " &
                "WHERE FIRMA = ? AND NUMMER > ? AND DAT_ANL > ? " &
                "ORDER BY DAT_ANL DESC, NUMMER ASC"
            cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            If tsm_ANZ_LI_LJA.Checked = True Then
                cmdSel.Parameters.Add("DAT_ANL", Odbc.OdbcType.Date).Value = Date.Today.AddDays(-365)
            ElseIf tsm_ANZ_LI_LHJ.Checked = True Then
                cmdSel.Parameters.Add("DAT_ANL", Odbc.OdbcType.Date).Value = Date.Today.AddDays(-180)
            ElseIf tsm_ANZ_LI_LVJ.Checked = True Then
                cmdSel.Parameters.Add("DAT_ANL", Odbc.OdbcType.Date).Value = Date.Today.AddDays(-90)
            Else
                ' Reached only for the 100-row limit; going back 9000 days (about 24.6 years)
                ' admits nearly all projects and leaves the row count to the cut below.
                cmdSel.Parameters.Add("DAT_ANL", Odbc.OdbcType.Date).Value = Date.Today.AddDays(-9000)
            End If
        'IM NORMALBETRIEB BENUTZER IM STATUS FILTERN...
        ElseIf pr_sta2 <> "" Then
            ' With an excluded status set, the database drops that status already; the loop and
            ' the delete pass below apply the same test again on the returned rows.
            cmdSel.CommandText =
                "SELECT * FROM KABPRO " &
                "WHERE FIRMA = ? AND NUMMER > ? AND STATUS <> ? " &
                "ORDER BY NUMMER ASC"
            cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmdSel.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = pr_sta2
        Else
            ' An empty status with upper bound "zzzzzzzzzz" counts as "all numbers, any status",
            ' so only FIRMA is bound and the two number ranges are skipped.
            If pr_sta1 = "" And pr_bis1 = "zzzzzzzzzz" Then 'Sonderfall alle Nummern Stati egal
                ' tsm_ANZ_LI_ALL_SO only switches the number order to descending; the filter stays
                ' the same.
                If tsm_ANZ_LI_ALL_SO.Checked = True Then
                    cmdSel.CommandText =
                        "SELECT * FROM KABPRO " &
                        "WHERE FIRMA = ?  ORDER BY NUMMER DESC"
                Else
                    cmdSel.CommandText =
                        "SELECT * FROM KABPRO " &
                        "WHERE FIRMA = ?  ORDER BY NUMMER ASC"
                End If

                cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            ElseIf pr_sta1 = "" Then
                If tsm_ANZ_LI_ALL_SO.Checked = True Then
                    cmdSel.CommandText =
                        "SELECT * FROM KABPRO " &
                        "WHERE FIRMA = ? AND ((NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?)) " &
                        "ORDER BY NUMMER DESC"
                Else
                    cmdSel.CommandText =
                        "SELECT * FROM KABPRO " &
                        "WHERE FIRMA = ? AND ((NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?)) " &
                        "ORDER BY NUMMER ASC"
                End If
                ' Two inclusive number ranges are ORed, pr_von1..pr_bis1 and pr_von2..pr_bis2,
                ' compared as text in the order of the four ? marks.
                cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = pr_von1
                cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = pr_bis1
                cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = pr_von2
                cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = pr_bis2
            Else
                If tsm_ANZ_LI_ALL_SO.Checked = True Then
                    cmdSel.CommandText =
                        "SELECT * FROM KABPRO " &
                        "WHERE FIRMA = ? AND ((NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?)) AND (STATUS = ?) " &
                        "ORDER BY NUMMER DESC"
                Else
                    cmdSel.CommandText =
                        "SELECT * FROM KABPRO " &
                        "WHERE FIRMA = ? AND ((NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?)) AND (STATUS = ?) " &
                        "ORDER BY NUMMER ASC"
                End If
                cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = pr_von1
                cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = pr_bis1
                cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = pr_von2
                cmdSel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = pr_bis2
                ' STATUS is the sixth ? mark, so it must be added after the four range bounds.
                cmdSel.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = pr_sta1
            End If
        End If

        Try
            cmdSel.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdSel
            ' A new DataTable on each call keeps Fill from adding rows to the previous result.
            dtKABPRO = New DataTable
            Try
                ' On a failed Fill, Exit Sub still runs the outer Finally, so the command is
                ' disposed. The grid, cursor and F3 are reset here before leaving.
                daKABPRO.Fill(dtKABPRO)
            Catch ex As Exception
                Dim FEHLER As New Fehlermeldung(New StackTrace, ex)
                PRANZ.Show()
                F3.BackColor = F3_FARBE_H
                F3.Text = "F3: Alle Projekte einlesen"
                Cursor.Current = Cursors.Arrow
                Exit Sub
            End Try

            ' An empty result shows a warning box: ASKText is built from the keyed items T0-T5
            ' (text lines), B0-B5 (buttons) and BI (icon "W"), and ASK() shows it.
            If dtKABPRO.Rows.Count = 0 Then
                If pr_gruppe = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Kein Projekt mit dem Suchbegriff '" & tstb_SUEIN.Text & "' gefunden, oder der Projektfilter [-->Benutzereinstellungen] zu streng!")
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
                    ' Focus goes back to the search box, or to H_NUMMER when a group was searched.
                    tstb_SUEIN.Focus()
                Else
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Projekte mit der Gruppe '" & pr_gruppe & "' gefunden!")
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
                    H_NUMMER.Focus()
                End If
                ' Exit Sub leaves through the outer Finally, which disposes the command; the grid
                ' stays hidden and the code after the Try is not run.
                Exit Sub
            Else
                'PROGRESSbar ON
                L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
            End If

            ' Example: with the 100 limit and 250 rows, HITS becomes 100 and the loop removes
            ' indices 249 down to 100; with 80 rows the loop starts at 79 and ends at 80, so it
            ' runs zero times.
            HITS = dtKABPRO.Rows.Count
            If tsm_ANZ_LI_100.Checked = True And HITS > 100 Then HITS = 100
            ' Removing from the end keeps the indices of the rows still to be visited valid.
            For ix As Integer = dtKABPRO.Rows.Count - 1 To HITS Step -1
                dtKABPRO.Rows.RemoveAt(ix)
            Next

            Dim pb As Integer = 0
            Dim sta1 As String = ""
            Dim isAn As Integer = 0
            Dim cADRPA As String = ""
            Dim nAnSu As Integer = 0
            Dim cAnSu As String = ""
            Dim lAddAdr As Integer = 0

            Dim dSub As Date = Nothing

            'ZUSÄTZLICHE SPALTEN FÜR DATAVIEW
            dtKABPRO.Columns.Add("ALL", GetType(String))
            ' These columns exist only in the in-memory table and are filled per row below for
            ' display in the grid.
            dtKABPRO.Columns.Add("UHR", GetType(String))
            dtKABPRO.Columns.Add("ASUMME", GetType(String))
            dtKABPRO.Columns.Add("ANLAGE", GetType(Date))
            dtKABPRO.Columns.Add("LOSP", GetType(Boolean))
            dtKABPRO.Columns.Add("ZUTX1", GetType(String))
            dtKABPRO.Columns.Add("ZUTX2", GetType(String))
            dtKABPRO.Columns.Add("ZUTX3", GetType(String))

            For ix As Integer = 0 To dtKABPRO.Rows.Count - 1
                ' The step interval grows with the row count to limit grid refreshes; under 50
                ' rows pb is always 0, so the bar steps on every row but the first, e.g. 30 rows
                ' give 29 steps, while 750 rows step at 100, 200 … 700, i.e. 7 times.
                If dtKABPRO.Rows.Count < 50 Then
                    pb = 0
                ElseIf dtKABPRO.Rows.Count < 100 Then
                    pb = ix Mod 10
                ElseIf dtKABPRO.Rows.Count < 500 Then
                    pb = ix Mod 50
                ElseIf dtKABPRO.Rows.Count < 1000 Then
                    pb = ix Mod 100
                ElseIf dtKABPRO.Rows.Count < 2000 Then
                    pb = ix Mod 200
                ElseIf dtKABPRO.Rows.Count < 3000 Then
                    pb = ix Mod 300
                ElseIf dtKABPRO.Rows.Count < 4000 Then
                    pb = ix Mod 400
                ElseIf dtKABPRO.Rows.Count < 5000 Then
                    pb = ix Mod 500
                Else
                    pb = ix Mod 1000
                End If

                If pb = 0 And ix > 0 Then
                    UPB.PerformStep()
                    Me.iBS_SetStatusText("Einlesen der Projekte ['" & ix & "' von'" & dtKABPRO.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' Rows with the excluded status or excluded group are left unconverted here and
                ' are marked deleted after the loop, so this loop never has to delete while it
                ' walks forward.
                If pr_sta2 <> "" And pr_sta2 = iBSStr(dtKABPRO.Rows(ix)("STATUS")).Trim Then Continue For
                If pr_gruppe_n <> "" And pr_gruppe_n = iBSStr(dtKABPRO.Rows(ix)("GRUPPE")).Trim Then Continue For

                With dtKABPRO.Rows(ix)
                    'STATUSBESCHREIBUNG HOLEN
                    If iBSStr(dtKABPRO.Rows(ix)("STATUS")).Trim = "" Then
                    ElseIf iBSStr(dtKABPRO.Rows(ix)("STATUS")).Trim = pr_sta2 Then
                        .Item("STATUS") = iBSStr(dtKABPRO.Rows(ix)("STATUS")).Trim
                    Else
                        ' Linear search in dtKASPST: the first row with the same code replaces the
                        ' code by its BEZEICHNUNG; a code without a match stays as it is, and an
                        ' empty status is left empty.
                        For sx As Integer = 0 To dtKASPST.Rows.Count - 1
                            If iBSStr(dtKABPRO.Rows(ix)("STATUS")).Trim = iBSStr(dtKASPST.Rows(sx)("STATUS")).Trim Then
                                .Item("STATUS") = iBSStr(dtKASPST.Rows(sx)("BEZEICHNUNG")).Trim
                                Exit For
                            End If
                        Next
                    End If
                    .Item("NUMMER") = iBSStr(dtKABPRO.Rows(ix)("NUMMER")).Trim
                    .Item("KUBEZ1") = iBSStr(dtKABPRO.Rows(ix)("KUBEZ1")).Trim
                    .Item("KUBEZ2") = iBSStr(dtKABPRO.Rows(ix)("KUBEZ2")).Trim
                    .Item("KUBEZ3") = iBSStr(dtKABPRO.Rows(ix)("KUBEZ3")).Trim
                    .Item("KALKULATOR") = iBSStr(dtKABPRO.Rows(ix)("KALKULATOR")).Trim
                    .Item("BAUFUEHRER") = iBSStr(dtKABPRO.Rows(ix)("BAUFUEHRER")).Trim
                    .Item("GRUPPE") = iBSStr(dtKABPRO.Rows(ix)("GRUPPE")).Trim
                    ' The amount becomes a formatted string, with separators from the current
                    ' culture, e.g. 1234567.5 gives 1,234,567.50 under an English culture.
                    .Item("ASUMME") = iBSDec(dtKABPRO.Rows(ix)("KALKULIERT")).ToString("###,###,##0.00")
                    Try
                        Try
                            ' A DBNull or non-date value throws when assigned to the Date
                            ' variable, and the Catch then clears the cell; the dates 01.01.0001
                            ' and 01.01.1900 are also cleared so the grid shows an empty cell.
                            dSub = dtKABPRO.Rows(ix)("SUBMISSION")
                            .Item("SUBMISSION") = dSub
                            If .Item("SUBMISSION") = "01.01.0001" Then
                                .Item("SUBMISSION") = DBNull.Value
                            ElseIf .Item("SUBMISSION") = "01.01.1900" Then
                                .Item("SUBMISSION") = DBNull.Value
                            End If
                        Catch ex As Exception
                            .Item("SUBMISSION") = DBNull.Value
                        End Try
                    Finally
                    End Try

                    Try
                        Try
                            ' Substring(11, …) relies on the date text having the form dd.MM.yyyy
                            ' HH:mm:ss, e.g. "03.05.2020 14:30:00" gives "14:30"; a time starting
                            ' with hour 00 is shown empty, and a shorter text throws and is also
                            ' shown empty.
                            Dim cZeit As String = iBSDate(dtKABPRO.Rows(ix)("UHRZEIT")).ToString
                            If cZeit.Substring(11, 3) = "00:" Then
                                .Item("UHR") = ""
                            Else
                                .Item("UHR") = cZeit.Substring(11, 5)
                            End If
                        Catch exUHR As Exception
                            .Item("UHR") = ""
                        End Try
                    Finally
                    End Try

                    Try
                        Try
                            ' The creation date uses the same rule as SUBMISSION: the two
                            ' placeholder dates and any conversion error become DBNull.
                            .Item("ANLAGE") = dtKABPRO.Rows(ix)("DAT_ANL")
                            If .Item("ANLAGE") = "01.01.0001" Then
                                .Item("ANLAGE") = DBNull.Value
                            ElseIf .Item("ANLAGE") = "01.01.1900" Then
                                .Item("ANLAGE") = DBNull.Value
                            End If
                        Catch ex As Exception
                            .Item("ANLAGE") = DBNull.Value
                        End Try
                    Finally
                    End Try
                    .Item("ZUTX1") = iBSStr(dtKABPRO.Rows(ix)("AD_TEXT1")).Trim
                    .Item("ZUTX2") = iBSStr(dtKABPRO.Rows(ix)("AD_TEXT2")).Trim
                    .Item("ZUTX3") = iBSStr(dtKABPRO.Rows(ix)("AD_TEXT3")).Trim
                    ' ALL puts the row's text columns together into one string in a single column.
                    .Item("ALL") = _
                        .Item("NUMMER") & .Item("KUERZEL") & .Item("KUBEZ1") & .Item("KUBEZ2") & .Item("KUBEZ3") & .Item("KALKULATOR") & .Item("BAUFUEHRER") & .Item("BAUHERR") & .Item("KOSTENSTELLE") & .Item("GRUPPE") & .Item("ZUTX1") & .Item("ZUTX2") & .Item("ZUTX3")
                    ' This assignment replaces the value set just above, so ALL ends up as NUMMER,
                    ' KUERZEL, KUBEZ1-3, KALKULATOR, BAUFUEHRER, BAUHERR, KOSTENSTELLE, GRUPPE and
                    ' PLANER, without ZUTX1-3.
                    .Item("ALL") = _
                        .Item("NUMMER") & .Item("KUERZEL") & .Item("KUBEZ1") & .Item("KUBEZ2") & .Item("KUBEZ3") & .Item("KALKULATOR") & .Item("BAUFUEHRER") & .Item("BAUHERR") & .Item("KOSTENSTELLE") & .Item("GRUPPE") & .Item("PLANER")

                    ' Only the exact value "T" sets the delete lock flag; any other value, DBNull
                    ' included, gives False.
                    If iBSStr(dtKABPRO.Rows(ix)("LOESCHSPERRE")) = "T" Then
                        .Item("LOSP") = True
                    Else
                        .Item("LOSP") = False
                    End If

                End With
            Next

            ' The information box (icon "I") reports the count held in lAddAdr, built with the
            ' same ASKText items as the empty-result messages.
            If lAddAdr > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", lAddAdr & " fehlende Anschriften [-->Bauherren] gefunden")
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

            'AUSFILTERN GRUPPEN
            If pr_gruppe_n <> "" Then
                Try
                    ' Going backwards matches the other removal loops; Delete marks these filled
                    ' rows as deleted, and the DataView below shows current rows by default, so
                    ' they drop out of the grid while staying in dtKABPRO.
                    For ix As Integer = dtKABPRO.Rows.Count - 1 To 0 Step -1
                        If iBSStr(dtKABPRO.Rows(ix)("GRUPPE")).Trim = pr_gruppe_n Then dtKABPRO.Rows(ix).Delete()
                    Next
                Catch ex As Exception
                End Try
            End If

            'AUSFILTERN STATI
            If pr_sta2 <> "" Then
                Try
                    ' The STATUS of skipped rows still holds the raw code, so comparing with
                    ' pr_sta2 finds exactly the rows passed over in the loop.
                    For ix As Integer = dtKABPRO.Rows.Count - 1 To 0 Step -1
                        If iBSStr(dtKABPRO.Rows(ix)("STATUS")).Trim = pr_sta2 Then dtKABPRO.Rows(ix).Delete()
                    Next
                Catch ex As Exception
                End Try
            End If

            dvKABPRO = New DataView(dtKABPRO)
            ' The submission sort is applied again on the view, after the placeholder dates were
            ' turned into DBNull.
            If tsm_SUBSORT.Checked = True Then
                Try
                    dvKABPRO.Sort = "SUBMISSION DESC"
                Catch ex As Exception
                End Try
            End If
            ' orKABPRO is given the table itself, the same one the view is built on.
            orKABPRO = dtKABPRO
            ' An empty RowFilter shows every current row of the view.
            dvKABPRO.RowFilter = ""
            PRANZ.DataSource = dvKABPRO

            Me.iBS_SetStatusText("Fertig")
            Me.Refresh()
            PRANZ.Show()
            STANZ.Hide()

            PRANZ.Focus()

        Catch ex As Exception
            Dim FEHLER As New Fehlermeldung(New StackTrace, ex)
        Finally
            ' Runs for every way out of the Try, the Exit Sub on an empty result included.
            If cmdSel IsNot Nothing Then cmdSel.Dispose()
        End Try


        ' Reached after a successful load or after the outer Catch; it restores the F3 button, the
        ' cursor and the progress bar.
        F3.BackColor = F3_FARBE_H
        F3.Text = "F3: Alle Projekte einlesen"
        Cursor.Current = Cursors.Arrow
        'PROGRESSbar OFF
        L_PB_ANZ("AUS")

    End Sub


#End Region


End Class
