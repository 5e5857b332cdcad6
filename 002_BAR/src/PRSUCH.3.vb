' Loads the project list (KABPRO) for the current company into the PRANZ grid, or hands off to
' L_PR_GRU when grouping is active or pr_von1 is set. The SQL is chosen from the tsm_BAUHERR menu
' state, the checked search radio button and the SUEIN search text. The fetched table then gets
' display columns added and its rows post-processed: status label, trimmed texts, formatted sums
' and an optional planner name. DD_STATUS is borrowed as a code-to-label lookup during the loop
' and restored in Finally. Afterwards the row matching PROJEKT_NR is activated.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports Infragistics
Imports GL

Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_PR_LIST()

        ' Returns at once while StartMerker is set, so nothing is queried or bound during that
        ' phase.
        If StartMerker Then
            Exit Sub
        End If

        ' The empty Then branch is deliberate: only the case "no grouping and no pr_von1"
        ' continues here; every other case goes to L_PR_GRU and returns.
        If tsm_GRUPPE.Checked = False And pr_von1 = "" Then
        Else
            Call L_PR_GRU()
            Exit Sub
        End If

        FehlerProtokoll = False

        Cursor.Current = Cursors.WaitCursor

        ' The grid is unbound and hidden before dtKABPRO is replaced, so it never shows a table
        ' that is half filled.
        PRANZ.DataSource = Nothing
        PRANZ.Hide()

        Dim odb_cmd As New OdbcCommand
        ' DD_STATUS is overwritten row by row in the loop below; the user's selection is kept here
        ' and put back in Finally, even after an error.
        Dim selStatus As Object = DD_STATUS.Value

        odb_cmd.Parameters.Clear()

        Try
            odb_cmd.Connection = cnnPGMKAIBS

            ' With the client column shown, the query inner-joins GLADRES on BAUHERR1 = IDENT.
            ' Projects whose BAUHERR1 has no address row are therefore left out of these results.
            ' The joined GLADRES columns come back with the project columns.
            If tsm_BAUHERR.Checked Then
                If RB_BAUHERR.Checked = True And SUEIN.Value <> "" Then
                    ' ODBC binds parameters by position to the "?" markers, so the Add calls must
                    ' follow the marker order: FIRMA first, then the LIKE pattern. The column is
                    ' lowered on the database side, and the search text is passed as typed.
                    odb_cmd.CommandText = "SELECT " & "KABPRO.*, GLADRES.IDENT, GLADRES.NAME1 FROM KAIBS.KABPRO, DBIBS.GLADRES WHERE " & "KABPRO.FIRMA = ? AND KABPRO.BAUHERR1 = GLADRES.IDENT AND " & "LOWER(GLADRES.NAME1) LIKE ? ORDER BY KABPRO.NUMMER"

                    odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    ' Wrapping the text in % makes it a substring match: input "bau" becomes
                    ' "%bau%" and matches any name containing "bau".
                    odb_cmd.Parameters.Add("GLADRES.NAME1", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                ElseIf RB_KUBEZ1.Checked = True And SUEIN.Value <> "" Then
                    odb_cmd.CommandText = "SELECT " & "KABPRO.*, GLADRES.IDENT, GLADRES.NAME1 FROM KAIBS.KABPRO, DBIBS.GLADRES WHERE " & "KABPRO.FIRMA = ? AND KABPRO.BAUHERR1 = GLADRES.IDENT AND " & "LOWER(KABPRO.KUBEZ1) LIKE ? ORDER BY KABPRO.NUMMER"

                    odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odb_cmd.Parameters.Add("KABPRO.KUBEZ1", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                ElseIf RB_KALKULATOR.Checked = True And SUEIN.Value <> "" Then
                    odb_cmd.CommandText = "SELECT " & "KABPRO.*, GLADRES.IDENT, GLADRES.NAME1 FROM KAIBS.KABPRO, DBIBS.GLADRES WHERE " & "KABPRO.FIRMA = ? AND KABPRO.BAUHERR1 = GLADRES.IDENT AND " & "LOWER(KABPRO.KALKULATOR) LIKE ? ORDER BY KABPRO.NUMMER"

                    odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odb_cmd.Parameters.Add("KABPRO.KALKULATOR", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                ElseIf RB_BAULEITER.Checked = True And SUEIN.Value <> "" Then
                    odb_cmd.CommandText = "SELECT " & "KABPRO.*, GLADRES.IDENT, GLADRES.NAME1 FROM KAIBS.KABPRO, DBIBS.GLADRES WHERE " & "KABPRO.FIRMA = ? AND KABPRO.BAUHERR1 = GLADRES.IDENT AND " & "LOWER(KABPRO.BAUFUEHRER) LIKE ? ORDER BY KABPRO.NUMMER"

                    odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odb_cmd.Parameters.Add("KABPRO.BAUFUEHRER", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                Else
                    If SUEIN.Value <> "" Then
                        ' This unchecks the client menu item as a side effect. The check at 238
                        ' then sees it off, so BAUHERR is not rewritten in the loop for this
                        ' result.
                        tsm_BAUHERR.Checked = False
                        ' The general search matches one pattern against five columns, so the same
                        ' "%text%" value is added five times after FIRMA, once per marker.
                        odb_cmd.CommandText = "SELECT * FROM KABPRO WHERE KABPRO.FIRMA = ? AND " & "(LOWER(KABPRO.NUMMER) LIKE ? OR " & "LOWER(KABPRO.KUBEZ1) LIKE ? OR " & "LOWER(KABPRO.KUBEZ2) LIKE ? OR " & "LOWER(KABPRO.KUBEZ3) LIKE ? OR " & "LOWER(KABPRO.BAUHERR) LIKE ?) ORDER BY KABPRO.NUMMER"

                        odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        odb_cmd.Parameters.Add("KABPRO.NUMMER", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                        odb_cmd.Parameters.Add("KABPRO.KUBEZ1", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                        odb_cmd.Parameters.Add("KABPRO.KUBEZ2", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                        odb_cmd.Parameters.Add("KABPRO.KUBEZ3", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                        odb_cmd.Parameters.Add("KABPRO.BAUHERR", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                    Else
                        ' With no search text, all company projects are listed. NUMMER >= '0' is a
                        ' text comparison that keeps every number sorting at or after "0".
                        odb_cmd.CommandText = "SELECT * FROM KABPRO " & "WHERE FIRMA = ? AND " & "NUMMER >= ? ORDER BY NUMMER"

                        odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        odb_cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                    End If

                End If

            Else 'Wenn Bauherr-Zeile nicht angezeigt wird
                ' A client search is refused while the client column is hidden. The dialog is
                ' shown and the method returns; Finally still restores DD_STATUS and the cursor.
                If RB_BAUHERR.Checked = True And SUEIN.Value <> "" Then
                    ASKText = ""
                    ' ASKText is built as keyed slots: T0–T5 hold text lines, B0–B5 hold button
                    ' captions and BI holds the icon letter. Unused slots are filled with empty
                    ' strings. DollarStatus is reset to 0 before ASK.
                    PutItemID(ASKText, "T0", "Der Bauherr ist nicht in der Spaltenauswahl!")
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
                ElseIf RB_KUBEZ1.Checked = True And SUEIN.Value <> "" Then
                    ' Without the join, filters use NUMMER > '0' (strictly greater) together with
                    ' the lowered column pattern.
                    odb_cmd.CommandText = "SELECT * FROM KABPRO " & "WHERE FIRMA = ? AND NUMMER > ? AND LOWER(KUBEZ1) LIKE ? ORDER BY NUMMER"

                    odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odb_cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                    odb_cmd.Parameters.Add("KUBEZ1", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                ElseIf RB_KALKULATOR.Checked = True And SUEIN.Value <> "" Then
                    odb_cmd.CommandText = "SELECT * FROM KABPRO " & "WHERE FIRMA = ? AND NUMMER > ? AND " & "LOWER(KALKULATOR) LIKE ? ORDER BY NUMMER"

                    odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odb_cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                    odb_cmd.Parameters.Add("KALKULATOR", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                ElseIf RB_BAULEITER.Checked = True And SUEIN.Value <> "" Then
                    odb_cmd.CommandText = "SELECT * FROM KABPRO " & "WHERE FIRMA = ? AND NUMMER > ? AND " & "LOWER(BAUFUEHRER) LIKE ? ORDER BY NUMMER"

                    odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odb_cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                    odb_cmd.Parameters.Add("BAUFUEHRER", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                ElseIf RB_ALL.Checked = True And SUEIN.Value <> "" Then
                    ' Nine markers here: FIRMA, the "0" lower bound, then seven copies of the
                    ' pattern. Both NUMMER parameters share a name, but only their position
                    ' matters for binding.
                    odb_cmd.CommandText = "SELECT * FROM KABPRO " & "WHERE FIRMA = ? AND NUMMER > ? AND " & "(LOWER(NUMMER) LIKE ? OR " & "LOWER(KUBEZ1) LIKE ? OR " & "LOWER(KUBEZ2) LIKE ? OR " & "LOWER(KUBEZ3) LIKE ? OR " & "LOWER(BAUHERR) LIKE ? OR " & "LOWER(BAUFUEHRER) LIKE ? OR " & "LOWER(KALKULATOR) LIKE ?) ORDER BY NUMMER"

                    odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odb_cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                    odb_cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                    odb_cmd.Parameters.Add("KUBEZ1", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                    odb_cmd.Parameters.Add("KUBEZ2", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                    odb_cmd.Parameters.Add("KUBEZ3", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                    odb_cmd.Parameters.Add("BAUHERR", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                    odb_cmd.Parameters.Add("BAUFUEHRER", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                    odb_cmd.Parameters.Add("KALKULATOR", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                Else
                    ' The unfiltered list without the client column selects only these eleven
                    ' columns. Later reads of other columns, such as AD_TEXT1–3, therefore throw
                    ' inside their own Try blocks.
                    odb_cmd.CommandText = "SELECT NUMMER,STATUS,KUBEZ1,KUBEZ2,KUBEZ3,KALKULATOR,BAUHERR,BAUHERR2,BAUFUEHRER,SUBMISSION,KALKULIERT FROM KABPRO " & "WHERE FIRMA = ? AND NUMMER >= ? ORDER BY NUMMER"

                    odb_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odb_cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                End If
            End If

            odb_cmd.CommandType = Data.CommandType.Text
            daKABPRO.SelectCommand = odb_cmd
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' An empty result shows a notice and leaves. Finally still runs, so the grid stays
            ' unbound.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Projekte mit den gewünschten Suchkriterien gefunden")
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

            ' The progress display is started with the row count and is closed with "AUS" in
            ' Finally.
            Call L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
            HITS = dtKABPRO.Rows.Count

            Dim drKABPRO As DataRow

            Dim IntDiv As Integer = 0
            Dim u As Integer

            Dim fehlstartc As Integer = 0

            ' Computed columns are added after Fill, so they exist whatever SQL branch was used
            ' and start as DBNull.
            dtKABPRO.Columns.Add("KALKA", GetType(String))
            dtKABPRO.Columns.Add("KALKN", GetType(Decimal))
            dtKABPRO.Columns.Add("ALL", GetType(String))
            dtKABPRO.Columns.Add("MARK", GetType(Boolean))
            dtKABPRO.Columns.Add("ZUTX1", GetType(String))
            dtKABPRO.Columns.Add("ZUTX2", GetType(String))
            dtKABPRO.Columns.Add("ZUTX3", GetType(String))

            For u = 0 To dtKABPRO.Rows.Count - 1
                ' The progress step interval grows with the table size. For example, 250 rows use
                ' u Mod 50, giving steps at u = 50, 100, 150 and 200. Fewer than 50 rows give
                ' IntDiv = 0 for every u, but the u > 0 test still steps on every row after the
                ' first.
                If dtKABPRO.Rows.Count < 50 Then
                    IntDiv = 0
                ElseIf dtKABPRO.Rows.Count < 100 Then
                    IntDiv = u Mod 10
                ElseIf dtKABPRO.Rows.Count < 500 Then
                    IntDiv = u Mod 50
                ElseIf dtKABPRO.Rows.Count < 1000 Then
                    IntDiv = u Mod 100
                ElseIf dtKABPRO.Rows.Count < 2000 Then
                    IntDiv = u Mod 200
                ElseIf dtKABPRO.Rows.Count < 3000 Then
                    IntDiv = u Mod 300
                ElseIf dtKABPRO.Rows.Count < 4000 Then
                    IntDiv = u Mod 400
                ElseIf dtKABPRO.Rows.Count < 5000 Then
                    IntDiv = u Mod 500
                Else
                    IntDiv = u Mod 1000
                End If

                If IntDiv = 0 And u > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Projekte ['" & u & "' von'" & dtKABPRO.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                drKABPRO = dtKABPRO.Rows(u)

                ' DD_STATUS serves as a lookup: its Value is set to the stored code and its Text
                ' is read back as the display label. An empty code leaves the STATUS cell
                ' unchanged.
                DD_STATUS.Value = iBSStr(dtKABPRO.Rows(u)("STATUS")).Trim()
                If iBSStr(dtKABPRO.Rows(u)("STATUS")).Trim() <> "" Then
                    drKABPRO("STATUS") = DD_STATUS.Text
                End If
                drKABPRO("MARK") = False

                drKABPRO("NUMMER") = iBSStr(dtKABPRO.Rows(u)("NUMMER")).Trim()
                drKABPRO("KUBEZ1") = iBSStr(dtKABPRO.Rows(u)("KUBEZ1")).Trim()
                drKABPRO("KUBEZ2") = iBSStr(dtKABPRO.Rows(u)("KUBEZ2")).Trim()
                drKABPRO("KUBEZ3") = iBSStr(dtKABPRO.Rows(u)("KUBEZ3")).Trim()
                drKABPRO("KALKULATOR") = iBSStr(dtKABPRO.Rows(u)("KALKULATOR")).Trim()
                drKABPRO("BAUFUEHRER") = iBSStr(dtKABPRO.Rows(u)("BAUFUEHRER")).Trim()
                Try

                    ' AD_TEXT1–3 are not in every SELECT. A missing column throws, the exception
                    ' is discarded, and ZUTX1–3 stay DBNull for that row.
                    drKABPRO("ZUTX1") = iBSStr(dtKABPRO.Rows(u)("AD_TEXT1")).Trim()
                    drKABPRO("ZUTX2") = iBSStr(dtKABPRO.Rows(u)("AD_TEXT2")).Trim()
                    drKABPRO("ZUTX3") = iBSStr(dtKABPRO.Rows(u)("AD_TEXT3")).Trim()
                Catch ex As Exception
                End Try

                Dim OW_DATETEMP As DateTime

                Try
                    ' Casting DBNull or a non-date to DateTime throws. The empty Catch leaves
                    ' SUBMISSION as fetched.
                    OW_DATETEMP = dtKABPRO.Rows(u)("SUBMISSION")
                    drKABPRO("SUBMISSION") = OW_DATETEMP
                Catch ex As Exception
                Finally
                End Try

                ' KALKULIERT is stored twice: as text with group separators and two decimals
                ' (1234567.5 gives "1,234,567.50" in an English culture), and as a Decimal in
                ' KALKN.
                drKABPRO("KALKA") = iBSDec(dtKABPRO.Rows(u)("KALKULIERT")).ToString("###,###,###,##0.00")
                drKABPRO("KALKN") = iBSDec(dtKABPRO.Rows(u)("KALKULIERT"))
                If tsm_BAUHERR.Checked Then
                    drKABPRO("BAUHERR") = iBSStr(dtKABPRO.Rows(u)("BAUHERR")).Trim()
                End If

                ' For each row with BAUHERR2 > 0, and only when the planner column is enabled, a
                ' separate query is run against GLADRES on cnnPGMDBIBS. That is one round trip per
                ' such row.
                If tsm_PLANER.Checked And iBSInt(dtKABPRO.Rows(u)("BAUHERR2")) > 0 Then

                    Dim odb_cmd_1 As New OdbcCommand

                    Try

                        odb_cmd_1.Parameters.Clear()

                        odb_cmd_1.Connection = cnnPGMDBIBS
                        odb_cmd_1.CommandText = "SELECT IDENT, NAME1 FROM GLADRES " & "WHERE IDENT = ?"

                        odb_cmd_1.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(u)("BAUHERR2"))

                        odb_cmd_1.CommandType = Data.CommandType.Text
                        daGLADRES.SelectCommand = odb_cmd_1
                        dtGLADRES = New DataTable
                        daGLADRES.Fill(dtGLADRES)

                        ' An IDENT with no address row gives an empty PLANER. Any exception is
                        ' discarded, leaving PLANER as it was. The command is disposed in either
                        ' case.
                        If dtGLADRES.Rows.Count = 0 Then
                            drKABPRO("PLANER") = ""
                        Else
                            drKABPRO("PLANER") = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim()
                        End If

                    Catch ex As Exception
                    Finally
                        odb_cmd_1.Dispose()
                    End Try
                End If

                ' Ten fields are concatenated into ALL as one combined text per row.
                drKABPRO("ALL") = drKABPRO("NUMMER") & drKABPRO("KUBEZ1") & drKABPRO("KUBEZ2") & drKABPRO("KUBEZ3") & drKABPRO("KALKULATOR") & drKABPRO("BAUFUEHRER") & drKABPRO("BAUHERR") & drKABPRO("ZUTX1") & drKABPRO("ZUTX2") & drKABPRO("ZUTX3")
            Next

            ' Fehlende Anschrift anzeigen
            If fehlstartc > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", fehlstartc & " fehlende Anschriften [-->Bauherren] gefunden")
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
                Call ASK()
            End If


            ' A fresh DataView with no filter is bound, so all fetched rows are shown.
            dvKABPRO = New DataView(dtKABPRO)
            dvKABPRO.RowFilter = ""
            PRANZ.DataSource = dvKABPRO

            iBS_SetStatusText("Fertig")
            Refresh()
            PRANZ.Focus()

        Catch ex As Exception
            ' Fehlermeldung gets the stack trace and the exception. Exit Sub skips the row
            ' selection below, while Finally still releases the command and restores state.
            Dim MyFM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            odb_cmd.Dispose()
            DD_STATUS.Value = selStatus
            Cursor.Current = Cursors.Arrow
            Call L_PB_ANZ("AUS", 0)
        End Try

        ' Rows are scanned in grid order until NUMMER equals PROJEKT_NR. That row is activated,
        ' selected and scrolled into view. Rows before it are deselected, and the scan stops at
        ' the first match.
        For Each U_ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In PRANZ.Rows
            If iBSStr(U_ROW.Cells("NUMMER").Value) = PROJEKT_NR Then
                U_ROW.Activated = True
                U_ROW.Selected = True
                PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
                Exit For
            Else
                U_ROW.Activated = False
                U_ROW.Selected = False
            End If
        Next

        ' ScrollenAktiv is cleared only on the normal path, because the error and empty-result
        ' paths return earlier.
        ScrollenAktiv = False

    End Sub

End Class
