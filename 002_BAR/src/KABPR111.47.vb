' Builds and exports a project list when the export menu item is clicked. It first reads KABPRO
' rows for the company, filtered by status and optionally by site manager or estimator. If that
' finds nothing and no status was chosen, it reads again without the status filter. Each row
' becomes a row of display strings in dtPR. Those rows can get two extra texts from KABPRZ, and
' they can be narrowed and sorted by order or submission date. The result is bound to the grid
' PRAUS, whose exporters then write a PDF and/or an Excel file, named after the user, into TMPDIR
' and open it.
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProjectDef
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors
Imports iBS.Appl.AppSettings
Imports iBSctrlWindowsForms
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "TOOLSTRIPEVENTS"

    ''' <summary>
    ''' Handles the export click. The grid must be bound to dvPR before either exporter runs,
    ''' because both exporters read PRAUS and not the DataTable.
    ''' </summary>
    Private Sub tsm_EX_PRO_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO.Click
        'EXPORT DER TABELLE

        If TMPDIR = "" Then
            ' Messages are built by resetting ASKText and filling it key by key through PutItemID.
            ' Here only T0 and the B0 "OK" button carry text, and DollarStatus is set to 0 before
            ' ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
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
            Call ASK()
            Exit Sub
        End If

        ' Base path without extension, formed as TMPDIR followed directly by the user name. ".pdf"
        ' and ".xls" are appended later, so each user overwrites their own previous export.
        Dim ExportDateiname As String = TMPDIR & AppVar.BENUTZER
        Dim ExportDateinameXLS As String = ""
        Dim ExportDateinamePDF As String = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Detaches the grid before dtKABPRO and dtPR are rebuilt. Until the new view is bound
        ' further down, the grid shows no rows.
        PRAUS.DataSource = Nothing

        ' Closes the open menus so they are not left hanging over the form while the queries and
        ' export run.
        tsm_FUNKTIONEN.HideDropDown()
        tsm_EX_PRO.HideDropDown()

        Dim CMD4 As New Odbc.OdbcCommand

        With CMD4
            .Parameters.Clear()
            .Connection = cnnPGMKAIBS

            ' The site-manager field wins over the estimator field. If both are filled, only
            ' BAUFUEHRER is filtered, and the matching LIKE parameter is added in the same branch
            ' order further down.
            If tstb_BL.Text <> "" Then
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND STATUS = ? " &
                            "AND NUMMER > ? " &
                            "AND LOWER(BAUFUEHRER) LIKE ? " &
                            "ORDER BY NUMMER"
            ElseIf tstb_KL.Text <> "" Then
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND STATUS = ? " &
                            "AND NUMMER > ? " &
                            "AND LOWER(KALKULATOR) LIKE ? " &
                            "ORDER BY NUMMER"
            Else
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND STATUS = ? " &
                            "AND NUMMER > ? " &
                            "ORDER BY NUMMER"
            End If

            ' ODBC "?" placeholders are bound by position, not by name. FIRMA, STATUS, NUMMER and
            ' the LIKE pattern must therefore be added in exactly the order they appear in the SQL
            ' text.
            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA

            Try
                ' Only the first character of the status combo text is sent as the status value.
                .Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = tsc_STATUS.Text.Substring(0, 1)
            Catch ex As Exception
                .Parameters("STATUS").Value = ""
            End Try

            ' NUMMER is compared as text against "0", so the condition works on character order,
            ' not numeric order.
            .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            If tstb_BL.Text <> "" Then
                ' The typed text is wrapped in "%" on both sides, so any column value containing
                ' it matches.
                .Parameters.Add("BAUFUEHRER", Odbc.OdbcType.Char).Value = "%" & tstb_BL.Text & "%"
            ElseIf tstb_KL.Text <> "" Then
                .Parameters.Add("KALKULATOR", Odbc.OdbcType.Char).Value = "%" & tstb_KL.Text & "%"
            End If

            .CommandType = CommandType.Text
        End With

        daKABPRO.SelectCommand = CMD4
        dtKABPRO = New DataTable
        ' A fresh DataTable is filled each time, so rows from an earlier click never mix with the
        ' new result.
        daKABPRO.Fill(dtKABPRO)

        ' Retry rule: the query is repeated without the STATUS condition only when the first query
        ' returned no rows and the status box is empty or "-". The FIRMA, NUMMER and name filters
        ' stay the same.
        If dtKABPRO.Rows.Count = 0 And iBSStr(tsc_STATUS.Text.Trim = "" Or iBSStr(tsc_STATUS.Text).Trim = "-") Then

            With CMD4
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS

                If tstb_BL.Text <> "" Then
                    .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? " &
                                "AND NUMMER > ? " &
                                "AND LOWER(BAUFUEHRER) LIKE ? " &
                                "ORDER BY NUMMER ASC"
                ElseIf tstb_KL.Text <> "" Then
                    .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? " &
                                "AND NUMMER > ? " &
                                "AND LOWER(KALKULATOR) LIKE ? " &
                                "ORDER BY NUMMER ASC"
                Else
                    .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? " &
                                "AND NUMMER > ? " &
                                "ORDER BY NUMMER ASC"
                End If

                ' With STATUS removed, only FIRMA, NUMMER and the optional pattern are bound,
                ' again in placeholder order.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

                If tstb_BL.Text <> "" Then
                    .Parameters.Add("BAUFUEHRER", Odbc.OdbcType.Char).Value = "%" & tstb_BL.Text & "%"
                ElseIf tstb_KL.Text <> "" Then
                    .Parameters.Add("KALKULATOR", Odbc.OdbcType.Char).Value = "%" & tstb_KL.Text & "%"
                End If

                .CommandType = CommandType.Text
            End With

            daKABPRO.SelectCommand = CMD4
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' If even the query without status finds nothing, the user gets "no project" and the
            ' method ends here.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Projekt gefunden!")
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
                Call ASK()
                Exit Sub
            End If

        End If

        ' Reached with zero rows only when a specific status was chosen. The second message line
        ' names the site-manager or estimator filter, and stays empty when neither was used.
        If dtKABPRO.Rows.Count = 0 Then
            Dim STR As String = ""

            If tstb_BL.Text <> "" Then
                STR = "oder kein Projekt mit dem Bauleiter '" & tstb_BL.Text & "' gefunden!"
            ElseIf tstb_KL.Text <> "" Then
                STR = "oder kein Projekt mit dem Kalkulator '" & tstb_KL.Text & "' gefunden!"
            End If

            ASKText = ""
            PutItemID(ASKText, "T0", "Kein Projekt mit dem Status '" & tsc_STATUS.Text & "' gefunden!")
            PutItemID(ASKText, "T1", STR)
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
            Call ASK()
        Else
            ' The progress display is switched on with the row count. UPB is then stepped once per
            ' source row in the loop below.
            L_PB_ANZ("EIN", dtKABPRO.Rows.Count)

            ' Every output column is a string, including dates and amounts, so what the grid and
            ' exporters show is exactly the formatted text built below. The column order here must
            ' match the argument order of dtPR.Rows.Add.
            dtPR = New DataTable
            dtPR.Columns.Clear()
            dtPR.Columns.Add("NUMMER", Type.GetType("System.String"))
            Dim PRNUMMER As String = ""
            dtPR.Columns.Add("STATUS", Type.GetType("System.String"))
            Dim PRSTATUS As String = ""
            dtPR.Columns.Add("KUBEZ1", Type.GetType("System.String"))
            Dim PRKUBEZ1 As String = ""
            dtPR.Columns.Add("KUBEZ2", Type.GetType("System.String"))
            Dim PRKUBEZ2 As String = ""
            dtPR.Columns.Add("KUBEZ3", Type.GetType("System.String"))
            Dim PRKUBEZ3 As String = ""
            dtPR.Columns.Add("BAUHER", Type.GetType("System.String"))
            Dim PRBAUHER As String = ""
            dtPR.Columns.Add("SUBMIS", Type.GetType("System.String"))
            Dim PRSUBMIS As String = ""
            dtPR.Columns.Add("UHRZEI", Type.GetType("System.String"))
            Dim PRUHRZEI As String = ""
            dtPR.Columns.Add("KALKUL", Type.GetType("System.String"))
            Dim PRKALKUL As String = ""
            dtPR.Columns.Add("ANLAGE", Type.GetType("System.String"))
            Dim PRANLAGE As String = ""
            dtPR.Columns.Add("BAUEND", Type.GetType("System.String"))
            Dim PRBAUEND As String = ""
            dtPR.Columns.Add("KALKULATOR", Type.GetType("System.String"))
            Dim PRKALKULATOR As String = ""
            dtPR.Columns.Add("BAULEITER", Type.GetType("System.String"))
            Dim PRBAULEITER As String = ""
            dtPR.Columns.Add("ADTEXT1", Type.GetType("System.String"))
            Dim PRADTEXT1 As String = ""
            dtPR.Columns.Add("ADTEXT2", Type.GetType("System.String"))
            Dim PRADTEXT2 As String = ""
            dtPR.Columns.Add("ADTEXT3", Type.GetType("System.String"))
            Dim PRADTEXT3 As String = ""
            dtPR.Columns.Add("ADTEXT4", Type.GetType("System.String"))
            Dim PRADTEXT4 As String = ""
            dtPR.Columns.Add("ADTEXT5", Type.GetType("System.String"))
            Dim PRADTEXT5 As String = ""
            dtPR.Columns.Add("TEXT", Type.GetType("System.String"))
            Dim PRTEXT As String = ""
            dtPR.Columns.Add("AUFTRAG", Type.GetType("System.String"))
            Dim PRAUFTRAG As String = ""

            ' AUFTRAV and SUBMIV hold the order and submission dates rearranged to year.month.day.
            ' Plain string comparison and sorting on them then follows calendar order.
            dtPR.Columns.Add("AUFTRAV", Type.GetType("System.String"))
            Dim PRAUFTRAV As String = ""
            dtPR.Columns.Add("SUBMIV", Type.GetType("System.String"))
            Dim PRSUBMIV As String = ""

            ' The date range is asked for only when the export is to be ordered by order date or
            ' by submission date. The first message explains that cancelling the range keeps all
            ' projects.
            If tsm_EX_PRO_AUFTRAG.Checked = True Or tsm_EX_PRO_SUBMIS.Checked = True Then

                'DATEN EINGRENZEN
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie können jetzt einen Zeitraum wählen, der die Projektliste entsprechend eingrenzt.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Hinweis: Brechen Sie die Abfrage Von|Bis mit 'Abbruch' ab, so werden alle Projekte berücksichtigt!")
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
                Call ASK()

                ' The date dialog is shown modally while this form is disabled. The Finally block
                ' re-enables the form even if showing the dialog throws.
                Dim DatumDialog As New ASKDAT
                DatumDialog.ShowInTaskbar = False
                Try
                    Enabled = False
                    DatumDialog.AutoScroll = True
                    DatumDialog.ShowInTaskbar = False
                    DatumDialog.ShowDialog()
                    DatumDialog.Dispose()
                Catch ex As Exception
                Finally
                    Enabled = True
                End Try

            End If

            ' Converts each KABPRO row into display strings. Empty or default values are turned
            ' into empty text, so the export shows blanks instead of placeholder dates or zero
            ' amounts.
            For i As Integer = 0 To dtKABPRO.Rows.Count - 1
                UPB.PerformStep()

                PRNUMMER = iBSStr(dtKABPRO.Rows(i).Item("NUMMER")).Trim
                ' The status column shows each row's own STATUS value.
                PRSTATUS = iBSStr(dtKABPRO.Rows(i).Item("STATUS")).Trim
                PRKUBEZ1 = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ1")).Trim
                PRKUBEZ2 = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ2")).Trim
                PRKUBEZ3 = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ3")).Trim
                PRKUBEZ3 = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ3")).Trim
                PRBAUHER = iBSStr(dtKABPRO.Rows(i).Item("BAUHERR")).Trim
                ' The "d" short-date format depends on the current culture. The checks against
                ' "01.01.0001" and "01.01.1900" below only work when it yields day.month.year with
                ' dots.
                PRSUBMIS = iBSDate(dtKABPRO.Rows(i).Item("SUBMISSION")).ToString("d")

                PRUHRZEI = iBSDate(dtKABPRO.Rows(i).Item("UHRZEIT")).ToString("t")
                ' A time of "00:00" counts as "no time entered" and is left blank.
                If PRUHRZEI = "00:00" Then PRUHRZEI = ""

                ' Formats the amount with group separators and two decimals. A zero amount
                ' produces "0,00" under a comma-decimal culture and is then shown as blank.
                PRKALKUL = iBSDec(dtKABPRO.Rows(i).Item("KALKULIERT")).ToString("###,###,##0.00")
                If PRKALKUL = "0,00" Then PRKALKUL = ""

                PRANLAGE = iBSDate(dtKABPRO.Rows(i).Item("DAT_ANL")).ToString("d")
                PRBAUEND = iBSDate(dtKABPRO.Rows(i).Item("BAUENDE")).ToString("d")

                PRKALKULATOR = iBSStr(dtKABPRO.Rows(i).Item("KALKULATOR")).Trim
                PRBAULEITER = iBSStr(dtKABPRO.Rows(i).Item("BAUFUEHRER")).Trim

                ' Both date strings count as "no date", so those cells stay empty in the export.
                If PRSUBMIS = "01.01.0001" Or PRSUBMIS = "01.01.1900" Then PRSUBMIS = ""
                If PRANLAGE = "01.01.0001" Or PRANLAGE = "01.01.1900" Then PRANLAGE = ""
                If PRBAUEND = "01.01.0001" Or PRBAUEND = "01.01.1900" Then PRBAUEND = ""

                PRADTEXT1 = iBSStr(dtKABPRO.Rows(i).Item("AD_TEXT1")).Trim
                PRADTEXT2 = iBSStr(dtKABPRO.Rows(i).Item("AD_TEXT2")).Trim
                PRADTEXT3 = iBSStr(dtKABPRO.Rows(i).Item("AD_TEXT3")).Trim

                ' Reset for every row, so a project without a KABPRZ record or without the options
                ' does not inherit the previous project's texts.
                PRADTEXT4 = ""
                PRADTEXT5 = ""

                ' Runs one extra KABPRZ query per project, and only when one of the two
                ' additional-text options is checked. This keeps the loop to a single query when
                ' they are off.
                If tsm_EX_PRO_ADTEXT4.Checked = True Or tsm_EX_PRO_ADTEXT5.Checked = True Then
                    Dim CMD As New Odbc.OdbcCommand
                    With CMD
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PRNUMMER
                        .CommandType = CommandType.Text
                    End With

                    daKABPRZ.SelectCommand = CMD
                    dtKABPRZ = New DataTable
                    daKABPRZ.Fill(dtKABPRZ)

                    If dtKABPRZ.Rows.Count > 0 Then
                        ' Only the first matching KABPRZ row is used. Its DATEN string is read
                        ' with GetItemID under the keys AD_TEXT4 and AD_TEXT5.
                        Dim iBSKABPRZ As String = dtKABPRZ.Rows(0)("DATEN")
                        PRADTEXT4 = iBSStr(GetItemID(iBSKABPRZ, "AD_TEXT4"))
                        PRADTEXT5 = iBSStr(GetItemID(iBSKABPRZ, "AD_TEXT5"))
                    End If
                End If

                PRTEXT = iBSStr(dtKABPRO.Rows(i).Item("TEXT")).Trim
                ' An order date that equals one of the default date strings empties both the
                ' display value and its sortable twin.
                PRAUFTRAG = iBSDate(dtKABPRO.Rows(i).Item("AUFTRAGVOM")).ToString("d")
                If PRAUFTRAG = "01.01.1900" Or PRAUFTRAG = "01.01.0001" Then
                    PRAUFTRAG = ""
                    PRAUFTRAV = ""
                Else
                    Try
                        ' Rearranges a day.month.year string by position: characters 6–9 give the
                        ' year, 3–4 the month and 0–1 the day, so "dd.MM.yyyy" becomes
                        ' "yyyy.MM.dd". A shorter string throws and leaves the sort value empty.
                        PRAUFTRAV = PRAUFTRAG.Substring(6, 4) & "." & PRAUFTRAG.Substring(3, 2) & "." & PRAUFTRAG.Substring(0, 2)
                    Catch ex As Exception
                        PRAUFTRAV = ""
                    End Try
                End If

                If PRSUBMIS = "" Then
                    PRSUBMIV = ""
                Else
                    Try
                        ' Same rearrangement for the submission date. It uses PRSUBMIS after the
                        ' default-date check, so a blank date gives a blank sort value.
                        PRSUBMIV = PRSUBMIS.Substring(6, 4) & "." & PRSUBMIS.Substring(3, 2) & "." & PRSUBMIS.Substring(0, 2)
                    Catch ex As Exception
                        PRSUBMIV = ""
                    End Try
                End If

                ' Arguments are in the same order as the columns added to dtPR above.
                dtPR.Rows.Add(PRNUMMER, PRSTATUS, PRKUBEZ1, PRKUBEZ2, PRKUBEZ3, PRBAUHER, PRSUBMIS,
                              PRUHRZEI, PRKALKUL, PRANLAGE, PRBAUEND, PRKALKULATOR, PRBAULEITER, PRADTEXT1, PRADTEXT2, PRADTEXT3, PRADTEXT4, PRADTEXT5,
                              PRTEXT, PRAUFTRAG, PRAUFTRAV, PRSUBMIV)
            Next

            L_PB_ANZ("AUS")

            ' The view is created before the range filter deletes rows. Deleted rows drop out of
            ' the DataView's default current-rows view, so the grid only shows the rows that
            ' remain.
            dvPR = New DataView(dtPR)

            ' The order-date range takes precedence over the submission-date range. No range is
            ' applied when DatumVon still contains the default date string.
            If tsm_EX_PRO_AUFTRAG.Checked = True And DatumVon.ToString.IndexOf("01.01.0001") < 0 Then
                ' The bounds are rearranged the same way as AUFTRAV, so both sides of the
                ' comparison use the year.month.day layout.
                Dim iBSDATUM1 As String = DatumVon.ToString.Substring(6, 4) & "." & DatumVon.ToString.Substring(3, 2) & "." & DatumVon.ToString.Substring(0, 2)
                Dim iBSDATUM2 As String = DatumBis.ToString.Substring(6, 4) & "." & DatumBis.ToString.Substring(3, 2) & "." & DatumBis.ToString.Substring(0, 2)
                Try
                    ' Walks backwards so that deleting a row does not shift the rows still to be
                    ' checked. An empty AUFTRAV sorts before any lower bound, so projects without
                    ' an order date are removed. Any exception ends the loop and keeps the rows
                    ' not yet checked.
                    For X As Integer = dtPR.Rows.Count - 1 To 0 Step -1
                        If dtPR.Rows(X).Item("AUFTRAV") < iBSDATUM1 Or dtPR.Rows(X).Item("AUFTRAV") > iBSDATUM2 Then dtPR.Rows(X).Delete()
                    Next
                Catch ex As Exception
                End Try
            ElseIf tsm_EX_PRO_SUBMIS.Checked = True And DatumVon.ToString.IndexOf("01.01.0001") < 0 Then
                Dim iBSDATUM1 As String = DatumVon.ToString.Substring(6, 4) & "." & DatumVon.ToString.Substring(3, 2) & "." & DatumVon.ToString.Substring(0, 2)
                Dim iBSDATUM2 As String = DatumBis.ToString.Substring(6, 4) & "." & DatumBis.ToString.Substring(3, 2) & "." & DatumBis.ToString.Substring(0, 2)
                Try
                    For X As Integer = dtPR.Rows.Count - 1 To 0 Step -1
                        ' Same backward filter on SUBMIV. Projects without a submission date fall
                        ' below the lower bound and are removed.
                        If dtPR.Rows(X).Item("SUBMIV") < iBSDATUM1 Or dtPR.Rows(X).Item("SUBMIV") > iBSDATUM2 Then dtPR.Rows(X).Delete()
                    Next
                Catch ex As Exception
                End Try
            End If

            ' Sorting follows the same precedence: the order-date direction is used whenever that
            ' option is checked, otherwise the submission-date direction. Without a chosen
            ' direction, the view keeps NUMMER order from the query.
            If tsm_EX_PRO_AUFTRAG.Checked = True Then
                If tsm_EX_PRO_AUFTRAG_ASC.Checked = True Then
                    Try
                        dvPR.Sort = "AUFTRAV ASC"
                    Catch ex As Exception
                    End Try
                ElseIf tsm_EX_PRO_AUFTRAG_DESC.Checked = True Then
                    Try
                        dvPR.Sort = "AUFTRAV DESC"
                    Catch ex As Exception
                    End Try
                End If
            ElseIf tsm_EX_PRO_SUBMIS.Checked = True Then
                If tsm_EX_PRO_SUBMIS_ASC.Checked = True Then
                    Try
                        dvPR.Sort = "SUBMIV ASC"
                    Catch ex As Exception
                    End Try
                ElseIf tsm_EX_PRO_SUBMIS_DESC.Checked = True Then
                    Try
                        dvPR.Sort = "SUBMIV DESC"
                    Catch ex As Exception
                    End Try
                End If
            End If

            ' From here on, both exporters work on what this grid shows, including its sort order
            ' and the rows the filter left.
            PRAUS.DataSource = dvPR

            ' When this option is checked, every cell is forced to black text on white.
            If tsm_SW.Checked = True Then
                Dim r As Infragistics.Win.UltraWinGrid.UltraGridRow
                For Each r In PRAUS.Rows
                    Dim c As Infragistics.Win.UltraWinGrid.UltraGridCell
                    For Each c In r.Cells
                        c.Appearance.ForeColor = Color.Black
                        c.Appearance.BackColor = Color.White
                    Next
                Next
            End If

            ' StartMerker is true only while the PDF branch runs, and it is reset on both the
            ' failure path and the normal end.
            If tsm_EXART_PDF.Checked = True Then
                StartMerker = True
                ExportDateinamePDF = ExportDateiname & ".pdf"
                Try
                    ' The old file is deleted first. If it is locked, the message is shown and the
                    ' PDF export is skipped.
                    If IO.File.Exists(ExportDateinamePDF) = True Then
                        IO.File.Delete(ExportDateinamePDF)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & ExportDateinamePDF & "'kann nicht geöffnet werden!")
                    PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
                    Call ASK()
                    StartMerker = False
                    ' Skipping to the Excel step means a locked PDF does not stop an Excel export
                    ' that is also selected.
                    GoTo Excel_Export
                End Try

                iBS_SetStatusText("Export-->PDF aktiv...[-->" & ExportDateinamePDF & "]")
                Refresh()

                Dim rep As New Infragistics.Documents.Reports.Report.Report

                Dim sect As ISection = rep.AddSection

                Dim pageNumbers As PageNumbering = sect.PageNumbering

                ' "[Page #]" and "[TotalPages]" are placeholders that the report fills in on each
                ' page. Today's date and PROJEKT_ANZ follow them in the footer text.
                pageNumbers.Template = "Projektliste - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
                pageNumbers.SkipFirst = False
                pageNumbers.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
                pageNumbers.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
                pageNumbers.First = 1

                ' The paper is always A4. Only the orientation follows the landscape menu option.
                UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
                If tsm_QUER.Checked = True Then
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                End If

                ' The grid is written into the single section created above, and the report is
                ' then published as the PDF file.
                UltraGridDocumentExporter.Export(PRAUS, sect)

                rep.Publish(ExportDateinamePDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)

                PDF_Anzeige("A", ExportDateinamePDF)

                ' The offer to open the PDF in Word appears only when WORD_Aufruf is set. Word is
                ' started only for a DollarStatus of 2 after ASK, with "Nein" set on B0 and "Ja"
                ' on B1.
                If WORD_Aufruf = True Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    Call ASK()
                    If DollarStatus = 2 Then

                        Try
                            If ExportDateinamePDF.ToLower.IndexOf(".pdf") >= 0 Then
                                ' The path is wrapped in double quotes (Chr(34)) so that a TMPDIR
                                ' containing spaces reaches Word as a single argument.
                                Call Process.Start("WINWORD.EXE", Chr(34) & ExportDateinamePDF & Chr(34))
                            Else
                                Call Process.Start("WINWORD.EXE", Chr(34) & ExportDateinamePDF & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            ' A failure to start Word goes to Fehlermeldung together with the
                            ' current stack trace, and the export carries on.
                            Dim ST As New StackTrace
                            Dim FM As New Fehlermeldung(ST, ex, False, "")
                        End Try

                    End If
                End If
                StartMerker = False
            End If

Excel_Export:
            'EXCEL
            If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True
            If tsm_EXART_EXCEL.Checked = True Then
                ' The Excel file uses the same per-user base name, with ".xls" appended.
                ExportDateinameXLS = ExportDateiname & ".xls"
                Try
                    If IO.File.Exists(ExportDateinameXLS) = True Then
                        IO.File.Delete(ExportDateinameXLS)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & ExportDateiname & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                    Call ASK()
                    ' If the old Excel file cannot be deleted, the export is skipped. The method
                    ' jumps straight to the cleanup of status text and cursor.
                    GoTo Export_Ende
                End Try

                Try
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & ExportDateinameXLS & "]")
                    Refresh()

                    ' Errors while exporting or starting Excel are reported with an error message.
                    UltraGridExcelExporter.Export(PRAUS, ExportDateinameXLS)

                    ' Excel is started with the quoted file path, so paths containing spaces stay
                    ' one argument.
                    Process.Start("excel.exe", Chr(34) & ExportDateinameXLS & Chr(34))
                Catch ex As Exception
                    Dim ST As New StackTrace
                    Dim FM As New Fehlermeldung(ST, ex, False, "")
                End Try
            End If
' Both the normal path and the failed-delete path end here. This resets the status text and
' returns the cursor from wait to arrow.
Export_Ende:

            iBS_SetStatusText("")
            Refresh()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

        End If

    End Sub

#End Region

End Class
