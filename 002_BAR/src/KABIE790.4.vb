' Exports six calculation tables as text lines to the shared writer sw, one method per table, and
' records the outcome of each export in the protocol table dtPROTO. Each method reads its table
' over the ODBC connection cnnPGMKAIBS into a form-level data table. When CB_FNR is checked the
' read is filtered to the company in AppVar.FIRMA; otherwise it covers all companies, sorted by
' FIRMA first. For every row the shared string liste is reset, handed to PutItemID once per
' column, and written to sw as one line, while the progress bar UPB advances one step. The methods
' share liste, spalte, satz, drPROTO and the status and progress controls, so they run one after
' another, and sw must already be open when any of them is called.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm
    '*****************************************************************************
    '** Formular:           kabie790.vb                                          **
    '** Beschreibung:       Mitarbeiter Export aus iBS-AO (Kalkulation)          **
    '**                                                                         **
    '** Erstelldatum:       09.03.2009                                           **
    '**                                                                         **
    '**                                                                         **
    '** Änderungen:                                                             **
    '**                                                                         **
    '*****************************************************************************

    '************************************************************************************************************************************
    '************************************************************************************************************************************
    Private Sub L_EXPORT_KASLON()
        '** Alle Datensätze aus KASLON lesen und in Logfile schreiben
        Dim iRow As Integer
        ' Reads KASLON and writes one line per row. Of the six methods, this is the only one that
        ' fills its existing table object instead of creating a new DataTable first. So dtKASLON
        ' is not emptied before Fill, and the row count afterwards also covers whatever the table
        ' already held.
        Dim dCol As DataColumn

        ' The wait cursor and Refresh come before the query so the status text is painted before
        ' the UI thread blocks on the database read. Both are reset at the end of the method,
        ' whether or not rows were found.
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Lohnansätze aktiv...")
        Refresh()
        Using KASLONCommand As New OdbcCommand
            Try
                ' ODBC binds "?" placeholders by position, not by name, so the one parameter added
                ' here fills the one placeholder and the name "FIRMA" is only a label.
                If CB_FNR.Checked = True Then
                    KASLONCommand.Connection = cnnPGMKAIBS
                    KASLONCommand.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? ORDER BY KATALOG, NUMMER"
                    KASLONCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                    KASLONCommand.CommandType = CommandType.Text
                    daKASLON.SelectCommand = KASLONCommand
                    daKASLON.Fill(dtKASLON)
                Else
                    KASLONCommand.Connection = cnnPGMKAIBS
                    ' Without the company filter the sort starts with FIRMA, so the lines of one
                    ' company stay together. For example, all rows of company 1, ordered by
                    ' KATALOG and NUMMER, come before any row of company 2.
                    KASLONCommand.CommandText = "SELECT * FROM KASLON ORDER BY FIRMA, KATALOG, NUMMER"
                    KASLONCommand.CommandType = CommandType.Text
                    daKASLON.SelectCommand = KASLONCommand
                    daKASLON.Fill(dtKASLON)
                End If
            Catch ex As Exception
                ' On a read failure a protocol line notes the read error, and the method goes on
                ' with whatever rows dtKASLON holds. Unlike the other tables there is no retry for
                ' the current company.
                drPROTO = dtPROTO.NewRow()
                drPROTO("TEXT") = "Export Lohnansätze [KASLON]: Lesefehler beim Lesen!"
                dtPROTO.Rows.Add(drPROTO)
            End Try
        End Using

        ' An empty table, whether the source holds no rows or the read failed and was swallowed
        ' above, writes nothing to sw and only adds the "Keine Datensätze" protocol row.
        If dtKASLON.Rows.Count = 0 Then
            drPROTO = dtPROTO.NewRow()
            drPROTO("TEXT") = "Export Lohnansätze [KASLON]: Keine Datensätze vorhanden."
            dtPROTO.Rows.Add(drPROTO)
        Else
            iBS_SetStatusText("Export Lohnansätze aktiv...")
            Refresh()
            ' L_PB_ANZ is called with the row count before the loop, and UPB.PerformStep once per
            ' row inside it, so the number of steps equals the count passed here.
            L_PB_ANZ("EIN", dtKASLON.Rows.Count)
            For iRow = 0 To dtKASLON.Rows.Count - 1 Step 1
                '** neuen Satz beginnen
                liste = ""

                Me.UPB.PerformStep()

                ' Columns are visited in the order SELECT * returned them, so the items within a
                ' line follow the table's column order.
                For Each dCol In dtKASLON.Columns
                    ' A failure on one column is swallowed. That column is left out of the line,
                    ' while the rest of the row is still collected and written.
                    Try
                        spalte = dCol.ToString

                        ' Only the FIRMA column gets a table-qualified key; for example, a FIRMA
                        ' value of "1" goes in under "IBS_KASLON:FIRMA". Every other column uses
                        ' its plain column name, so the FIRMA item is the one item in a line that
                        ' carries the table name.
                        If spalte = "FIRMA" Then
                            Call PutItemID(liste, "IBS_KASLON:" & "FIRMA", iBSStr(dtKASLON.Rows(iRow).Item(dCol)).Trim)
                        Else
                            ' A CR+LF pair is turned into "|", so a multi-line text stays on
                            ' one export line. For example, "Zeile 1" CR LF "Zeile 2" becomes
                            ' "Zeile 1|Zeile 2". A lone CR or LF becomes "|" too, and a "|" that was
                            ' already in the text can no longer be told apart from a replaced line
                            ' break.
                            satz = iBSStr(dtKASLON.Rows(iRow).Item(dCol)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
                            Call PutItemID(liste, spalte, satz)
                        End If

                    Catch ex As Exception

                    End Try
                Next dCol
                ' liste goes to sw as exactly one line per row, even when every column failed and
                ' liste is still empty.
                Call sw.WriteLine(liste)
            Next iRow

            drPROTO = dtPROTO.NewRow()
            ' The count is the number of rows read, not the number of columns passed without
            ' error. For example, 3 rows give "Export Lohnansätze mit '3' Datensätzen.".
            drPROTO("TEXT") = "Export Lohnansätze mit '" & dtKASLON.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)

        End If

        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        ' Also runs when the table was empty and L_PB_ANZ was never called with "EIN".
        Call L_PB_ANZ("AUS", 0)
    End Sub
    '************************************************************************************************************************************
    '************************************************************************************************************************************
    Private Sub L_EXPORT_KASGER()
        '** Alle Datensätze aus KASGER lesen und in Logfile schreiben
        Dim iRow As Integer
        ' Reads KASGER into a new DataTable and exports it line by line, in the same way as
        ' L_EXPORT_KASLON. If the first read throws, a protocol row is added and the per-company
        ' query is run again outside any Try, so a second failure leaves the method with that
        ' exception.
        Dim dCol As DataColumn

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Geräte aktiv...")
        Refresh()
        Using KASGERCommand As New OdbcCommand
            KASGERCommand.Parameters.Clear()
            Try
                If CB_FNR.Checked = True Then
                    KASGERCommand.Connection = cnnPGMKAIBS
                    KASGERCommand.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? ORDER BY KATALOG, NUMMER"
                    KASGERCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                    KASGERCommand.CommandType = CommandType.Text
                    daKASGER.SelectCommand = KASGERCommand
                    ' A new DataTable for each read means rows from an earlier call, or from the
                    ' failed first attempt, never get into this export.
                    dtKASGER = New DataTable
                    dtKASGER.Clear()
                    daKASGER.Fill(dtKASGER)
                Else
                    KASGERCommand.Connection = cnnPGMKAIBS
                    KASGERCommand.CommandText = "SELECT * FROM KASGER ORDER BY FIRMA, KATALOG, NUMMER"
                    KASGERCommand.CommandType = CommandType.Text
                    daKASGER.SelectCommand = KASGERCommand
                    dtKASGER = New DataTable
                    dtKASGER.Clear()
                    daKASGER.Fill(dtKASGER)
                End If
            Catch ex As Exception
                ' The stack trace and the caught exception are passed to Fehlermeldung with False
                ' and an empty string. Of the six methods, only this one does so before falling
                ' back.
                Dim objST As New StackTrace
                Dim objEX As Exception
                objEX = ex
                Dim objFM As New Fehlermeldung(objST, objEX, False, "")
                drPROTO = dtPROTO.NewRow()
                drPROTO("TEXT") = "Export Geräte [KASGER]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
                dtPROTO.Rows.Add(drPROTO)

                ' The retry runs whichever branch failed. Clearing first keeps exactly one value
                ' for the one placeholder, since the per-company branch may already have added its
                ' parameter before the failure.
                KASGERCommand.Parameters.Clear()
                KASGERCommand.Connection = cnnPGMKAIBS
                KASGERCommand.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? ORDER BY KATALOG, NUMMER"
                KASGERCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                KASGERCommand.CommandType = CommandType.Text
                daKASGER.SelectCommand = KASGERCommand
                dtKASGER = New DataTable
                dtKASGER.Clear()
                ' This Fill has no Catch around it; if it throws, the exception leaves the method
                ' and Using still disposes the command.
                daKASGER.Fill(dtKASGER)
            End Try
        End Using

        ' With zero rows after either the first read or the retry, only the protocol row is added
        ' and nothing is written to sw.
        If dtKASGER.Rows.Count = 0 Then
            drPROTO = dtPROTO.NewRow()
            drPROTO("TEXT") = "Export Geräte [KASGER]: Keine Datensätze vorhanden."
            dtPROTO.Rows.Add(drPROTO)
        Else
            iBS_SetStatusText("Export Geräte aktiv...")
            Refresh()
            L_PB_ANZ("EIN", dtKASGER.Rows.Count)
            For iRow = 0 To dtKASGER.Rows.Count - 1 Step 1
                '** neuen Satz beginnen
                liste = ""

                Me.UPB.PerformStep()

                For Each dCol In dtKASGER.Columns
                    Try
                        spalte = dCol.ToString

                        If spalte = "FIRMA" Then
                            ' The FIRMA item is keyed "IBS_KASGER:FIRMA", which sets these lines
                            ' apart from the other tables' lines in the same output.
                            Call PutItemID(liste, "IBS_KASGER:" & "FIRMA", iBSStr(dtKASGER.Rows(iRow).Item(dCol)).Trim)
                        Else
                            ' Line breaks are folded into "|" in the same way as in
                            ' L_EXPORT_KASLON, so each row stays a single line in sw.
                            satz = iBSStr(dtKASGER.Rows(iRow).Item(dCol)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
                            Call PutItemID(liste, spalte, satz)
                        End If

                    Catch ex As Exception

                    End Try
                Next dCol
                ' One line per KASGER row, written in the sort order of whichever query filled the
                ' table.
                Call sw.WriteLine(liste)
            Next iRow

            drPROTO = dtPROTO.NewRow()
            ' For example, 12 rows give "Export Geräte mit '12' Datensätzen.".
            drPROTO("TEXT") = "Export Geräte mit '" & dtKASGER.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)

        End If

        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        ' Closes the progress display in both the empty and the non-empty case.
        Call L_PB_ANZ("AUS", 0)
    End Sub
    '************************************************************************************************************************************
    '************************************************************************************************************************************
    Private Sub L_EXPORT_KASKOA()
        '** Alle Datensätze aus KASKOA lesen und in Logfile schreiben
        Dim iRow As Integer
        ' Exports KASKOA with the same read, fallback and line-building steps as L_EXPORT_KASGER,
        ' except that no Fehlermeldung is created when the first read fails. These queries order
        ' by NUMMER only, with no KATALOG.
        Dim dCol As DataColumn

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Kostenarten aktiv...")
        Refresh()
        Using KASKOACommand As New OdbcCommand
            KASKOACommand.Parameters.Clear()
            Try
                If CB_FNR.Checked = True Then
                    KASKOACommand.Connection = cnnPGMKAIBS
                    ' Within one company, this per-company query and the all-company one both
                    ' order by NUMMER, so a company's rows come out in the same order whichever
                    ' branch ran.
                    KASKOACommand.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER"
                    KASKOACommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                    KASKOACommand.CommandType = CommandType.Text
                    daKASKOA.SelectCommand = KASKOACommand
                    dtKASKOA = New DataTable
                    dtKASKOA.Clear()
                    daKASKOA.Fill(dtKASKOA)
                Else
                    KASKOACommand.Connection = cnnPGMKAIBS
                    KASKOACommand.CommandText = "SELECT * FROM KASKOA ORDER BY FIRMA, NUMMER"
                    KASKOACommand.CommandType = CommandType.Text
                    daKASKOA.SelectCommand = KASKOACommand
                    dtKASKOA = New DataTable
                    dtKASKOA.Clear()
                    daKASKOA.Fill(dtKASKOA)
                End If
            Catch ex As Exception
                ' The protocol row is added before the retry, so it is present even if the retry
                ' then throws.
                drPROTO = dtPROTO.NewRow()
                drPROTO("TEXT") = "Export Kostenarten [KASKOA]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
                dtPROTO.Rows.Add(drPROTO)

                KASKOACommand.Parameters.Clear()
                KASKOACommand.Connection = cnnPGMKAIBS
                KASKOACommand.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER"
                KASKOACommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                KASKOACommand.CommandType = CommandType.Text
                daKASKOA.SelectCommand = KASKOACommand
                dtKASKOA = New DataTable
                dtKASKOA.Clear()
                ' Uncaught like the retry in L_EXPORT_KASGER; if it throws, the method ends
                ' without the cleanup steps at its end.
                daKASKOA.Fill(dtKASKOA)
            End Try
        End Using

        ' Zero rows produce only the "Keine Datensätze" protocol row.
        If dtKASKOA.Rows.Count = 0 Then
            drPROTO = dtPROTO.NewRow()
            drPROTO("TEXT") = "Export Kostenarten [KASKOA]: Keine Datensätze vorhanden."
            dtPROTO.Rows.Add(drPROTO)
        Else
            iBS_SetStatusText("Export Kostenarten aktiv...")
            Refresh()
            L_PB_ANZ("EIN", dtKASKOA.Rows.Count)
            For iRow = 0 To dtKASKOA.Rows.Count - 1 Step 1
                '** neuen Satz beginnen
                liste = ""

                Me.UPB.PerformStep()

                For Each dCol In dtKASKOA.Columns
                    Try
                        spalte = dCol.ToString

                        If spalte = "FIRMA" Then
                            ' The key for this table is "IBS_KASKOA:FIRMA".
                            Call PutItemID(liste, "IBS_KASKOA:" & "FIRMA", iBSStr(dtKASKOA.Rows(iRow).Item(dCol)).Trim)
                        Else
                            ' Same line-break folding as in the other export methods.
                            satz = iBSStr(dtKASKOA.Rows(iRow).Item(dCol)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
                            Call PutItemID(liste, spalte, satz)
                        End If

                    Catch ex As Exception

                    End Try
                Next dCol
                ' Written even when liste is empty, so the number of lines matches the row count.
                Call sw.WriteLine(liste)
            Next iRow

            drPROTO = dtPROTO.NewRow()
            ' The count includes rows whose columns all failed, because each such row still
            ' produced a line.
            drPROTO("TEXT") = "Export Kostenarten mit '" & dtKASKOA.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        Call L_PB_ANZ("AUS", 0)
    End Sub
    '************************************************************************************************************************************
    '************************************************************************************************************************************
    Private Sub L_EXPORT_KASKOE()
        '** Alle Datensätze aus KASKOE lesen und in Logfile schreiben
        Dim iRow As Integer
        ' Exports KASKOE with the same steps and sort as L_EXPORT_KASKOA. Its status text and
        ' success protocol text say "Kostenarten [E]", while its empty and error protocol texts
        ' name the table as "[KASKOE]".
        Dim dCol As DataColumn

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Kostenarten [E] aktiv...")
        Refresh()
        Using KASKOECommand As New OdbcCommand
            KASKOECommand.Parameters.Clear()
            Try
                If CB_FNR.Checked = True Then
                    KASKOECommand.Connection = cnnPGMKAIBS
                    ' Filter and sort match the KASKOA per-company query, only on KASKOE.
                    KASKOECommand.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = ? ORDER BY NUMMER"
                    KASKOECommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                    KASKOECommand.CommandType = CommandType.Text
                    daKASKOE.SelectCommand = KASKOECommand
                    dtKASKOE = New DataTable
                    dtKASKOE.Clear()
                    daKASKOE.Fill(dtKASKOE)
                Else
                    KASKOECommand.Connection = cnnPGMKAIBS
                    KASKOECommand.CommandText = "SELECT * FROM KASKOE ORDER BY FIRMA, NUMMER"
                    KASKOECommand.CommandType = CommandType.Text
                    daKASKOE.SelectCommand = KASKOECommand
                    dtKASKOE = New DataTable
                    dtKASKOE.Clear()
                    daKASKOE.Fill(dtKASKOE)
                End If
            Catch ex As Exception
                ' Same fallback as for KASKOA: protocol row first, then an uncaught per-company
                ' read.
                drPROTO = dtPROTO.NewRow()
                drPROTO("TEXT") = "Export Kostenarten [KASKOE]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
                dtPROTO.Rows.Add(drPROTO)

                KASKOECommand.Parameters.Clear()
                KASKOECommand.Connection = cnnPGMKAIBS
                KASKOECommand.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = ? ORDER BY NUMMER"
                KASKOECommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                KASKOECommand.CommandType = CommandType.Text
                daKASKOE.SelectCommand = KASKOECommand
                dtKASKOE = New DataTable
                dtKASKOE.Clear()
                daKASKOE.Fill(dtKASKOE)
            End Try
        End Using

        ' An empty KASKOE table skips the progress bar and sw entirely.
        If dtKASKOE.Rows.Count = 0 Then
            drPROTO = dtPROTO.NewRow()
            drPROTO("TEXT") = "Export Kostenarten [KASKOE]: Keine Datensätze vorhanden."
            dtPROTO.Rows.Add(drPROTO)
        Else
            iBS_SetStatusText("Export Kostenarten [E] aktiv...")
            Refresh()
            L_PB_ANZ("EIN", dtKASKOE.Rows.Count)
            For iRow = 0 To dtKASKOE.Rows.Count - 1 Step 1
                '** neuen Satz beginnen
                liste = ""

                Me.UPB.PerformStep()

                For Each dCol In dtKASKOE.Columns
                    Try
                        spalte = dCol.ToString

                        If spalte = "FIRMA" Then
                            ' The key for this table is "IBS_KASKOE:FIRMA".
                            Call PutItemID(liste, "IBS_KASKOE:" & "FIRMA", iBSStr(dtKASKOE.Rows(iRow).Item(dCol)).Trim)
                        Else
                            ' Same line-break folding as in the other export methods.
                            satz = iBSStr(dtKASKOE.Rows(iRow).Item(dCol)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
                            Call PutItemID(liste, spalte, satz)
                        End If

                    Catch ex As Exception

                    End Try
                Next dCol
                ' One line per KASKOE row.
                Call sw.WriteLine(liste)
            Next iRow

            drPROTO = dtPROTO.NewRow()
            ' For example, 5 rows give "Export Kostenarten [E] mit '5' Datensätzen.".
            drPROTO("TEXT") = "Export Kostenarten [E] mit '" & dtKASKOE.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        Call L_PB_ANZ("AUS", 0)
    End Sub
    '************************************************************************************************************************************
    '************************************************************************************************************************************
    Private Sub L_EXPORT_KASPOA()
        '** Alle Datensätze aus KASPOA lesen und in Logfile schreiben
        Dim iRow As Integer
        ' Exports KASPOA with the same steps as L_EXPORT_KASKOA: a per-company or all-company read
        ' sorted by NUMMER, a per-company retry on failure, then one line per row.
        Dim dCol As DataColumn

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Positionsarten aktiv...")
        Refresh()
        Using KASPOACommand As New OdbcCommand
            KASPOACommand.Parameters.Clear()
            Try
                If CB_FNR.Checked = True Then
                    KASPOACommand.Connection = cnnPGMKAIBS
                    ' With CB_FNR checked, only AppVar.FIRMA is read, and rows are ordered by
                    ' NUMMER.
                    KASPOACommand.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? ORDER BY NUMMER"
                    KASPOACommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                    KASPOACommand.CommandType = CommandType.Text
                    daKASPOA.SelectCommand = KASPOACommand
                    dtKASPOA = New DataTable
                    dtKASPOA.Clear()
                    daKASPOA.Fill(dtKASPOA)
                Else
                    KASPOACommand.Connection = cnnPGMKAIBS
                    KASPOACommand.CommandText = "SELECT * FROM KASPOA ORDER BY FIRMA, NUMMER"
                    KASPOACommand.CommandType = CommandType.Text
                    daKASPOA.SelectCommand = KASPOACommand
                    dtKASPOA = New DataTable
                    dtKASPOA.Clear()
                    daKASPOA.Fill(dtKASPOA)
                End If
            Catch ex As Exception
                ' Marks in the protocol that the export is limited to the current company before
                ' the retry query runs.
                drPROTO = dtPROTO.NewRow()
                drPROTO("TEXT") = "Export Positionsarten [KASPOA]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
                dtPROTO.Rows.Add(drPROTO)

                KASPOACommand.Parameters.Clear()
                KASPOACommand.Connection = cnnPGMKAIBS
                KASPOACommand.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? ORDER BY NUMMER"
                KASPOACommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                KASPOACommand.CommandType = CommandType.Text
                daKASPOA.SelectCommand = KASPOACommand
                dtKASPOA = New DataTable
                dtKASPOA.Clear()
                ' Uncaught, as in the other fallback reads.
                daKASPOA.Fill(dtKASPOA)
            End Try
        End Using

        ' Zero rows produce only the "Keine Datensätze" protocol row.
        If dtKASPOA.Rows.Count = 0 Then
            drPROTO = dtPROTO.NewRow()
            drPROTO("TEXT") = "Export Positionsarten [KASPOA]: Keine Datensätze vorhanden."
            dtPROTO.Rows.Add(drPROTO)
        Else
            iBS_SetStatusText("Export Positionsarten aktiv...")
            Refresh()
            L_PB_ANZ("EIN", dtKASPOA.Rows.Count)
            For iRow = 0 To dtKASPOA.Rows.Count - 1 Step 1
                '** neuen Satz beginnen
                liste = ""

                Me.UPB.PerformStep()

                For Each dCol In dtKASPOA.Columns
                    Try
                        spalte = dCol.ToString

                        If spalte = "FIRMA" Then
                            ' The key for this table is "IBS_KASPOA:FIRMA".
                            Call PutItemID(liste, "IBS_KASPOA:" & "FIRMA", iBSStr(dtKASPOA.Rows(iRow).Item(dCol)).Trim)
                        Else
                            ' Same line-break folding as in the other export methods.
                            satz = iBSStr(dtKASPOA.Rows(iRow).Item(dCol)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
                            Call PutItemID(liste, spalte, satz)
                        End If

                    Catch ex As Exception

                    End Try
                Next dCol
                ' One line per KASPOA row.
                Call sw.WriteLine(liste)
            Next iRow

            drPROTO = dtPROTO.NewRow()
            ' The count is the number of rows in dtKASPOA.
            drPROTO("TEXT") = "Export Positionsarten mit '" & dtKASPOA.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        Call L_PB_ANZ("AUS", 0)
    End Sub
    '************************************************************************************************************************************
    '************************************************************************************************************************************
    Private Sub L_EXPORT_KASGEW()
        '** Alle Datensätze aus KASGEW lesen und in Logfile schreiben
        Dim iRow As Integer
        ' Exports KASGEW with the same steps as the other export methods. Its all-company query
        ' adds TYP to the sort, while the per-company query and the fallback sort by NUMMER only.
        ' Rows of one company can therefore come out in a different order depending on which query
        ' ran.
        Dim dCol As DataColumn

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Stammgruppen aktiv...")
        Refresh()
        Using KASGEWCommand As New OdbcCommand
            KASGEWCommand.Parameters.Clear()
            Try
                If CB_FNR.Checked = True Then
                    KASGEWCommand.Connection = cnnPGMKAIBS
                    ' For example, rows (TYP 2, NUMMER 1) and (TYP 1, NUMMER 5) come out with
                    ' NUMMER 1 first here, but with NUMMER 5 first in the all-company query.
                    KASGEWCommand.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? ORDER BY NUMMER"
                    KASGEWCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                    KASGEWCommand.CommandType = CommandType.Text
                    daKASGEW.SelectCommand = KASGEWCommand
                    dtKASGEW = New DataTable
                    dtKASGEW.Clear()
                    daKASGEW.Fill(dtKASGEW)
                Else
                    KASGEWCommand.Connection = cnnPGMKAIBS
                    ' Sorts by FIRMA, then TYP, then NUMMER, so within one company all rows of a
                    ' lower TYP come before those of a higher one.
                    KASGEWCommand.CommandText = "SELECT * FROM KASGEW ORDER BY FIRMA, TYP, NUMMER"
                    KASGEWCommand.CommandType = CommandType.Text
                    daKASGEW.SelectCommand = KASGEWCommand
                    dtKASGEW = New DataTable
                    dtKASGEW.Clear()
                    daKASGEW.Fill(dtKASGEW)
                End If
            Catch ex As Exception
                ' Protocol row first, then the per-company retry, which sorts by NUMMER only.
                drPROTO = dtPROTO.NewRow()
                drPROTO("TEXT") = "Export Stammgruppen [KASGEW]: Lesefehler beim Lesen über alle Firmen. Es wird nur die aktuelle Firma exportiert!"
                dtPROTO.Rows.Add(drPROTO)

                KASGEWCommand.Parameters.Clear()
                KASGEWCommand.Connection = cnnPGMKAIBS
                KASGEWCommand.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? ORDER BY NUMMER"
                KASGEWCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                KASGEWCommand.CommandType = CommandType.Text
                daKASGEW.SelectCommand = KASGEWCommand
                dtKASGEW = New DataTable
                dtKASGEW.Clear()
                daKASGEW.Fill(dtKASGEW)
            End Try
        End Using

        ' Zero rows produce only the "Keine Datensätze" protocol row.
        If dtKASGEW.Rows.Count = 0 Then
            drPROTO = dtPROTO.NewRow()
            drPROTO("TEXT") = "Export Stammgruppen [KASGEW]: Keine Datensätze vorhanden."
            dtPROTO.Rows.Add(drPROTO)
        Else
            iBS_SetStatusText("Export Stammgruppen aktiv...")
            Refresh()
            L_PB_ANZ("EIN", dtKASGEW.Rows.Count)
            For iRow = 0 To dtKASGEW.Rows.Count - 1 Step 1
                '** neuen Satz beginnen
                liste = ""

                Me.UPB.PerformStep()

                For Each dCol In dtKASGEW.Columns
                    Try
                        spalte = dCol.ToString

                        If spalte = "FIRMA" Then
                            ' The key for this table is "IBS_KASGEW:FIRMA".
                            Call PutItemID(liste, "IBS_KASGEW:" & "FIRMA", iBSStr(dtKASGEW.Rows(iRow).Item(dCol)).Trim)
                        Else
                            ' Same line-break folding as in the other export methods.
                            satz = iBSStr(dtKASGEW.Rows(iRow).Item(dCol)).Trim.Replace(Chr(13) & Chr(10), "|").Replace(Chr(13), "|").Replace(Chr(10), "|")
                            Call PutItemID(liste, spalte, satz)
                        End If

                    Catch ex As Exception

                    End Try
                Next dCol
                ' One line per KASGEW row.
                Call sw.WriteLine(liste)
            Next iRow

            drPROTO = dtPROTO.NewRow()
            ' The count is the number of rows in dtKASGEW.
            drPROTO("TEXT") = "Export Stammgruppen mit '" & dtKASGEW.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        ' As in each export method, the progress display is closed here whether or not lines were
        ' written.
        Call L_PB_ANZ("AUS", 0)
    End Sub
    '************************************************************************************************************************************
    '************************************************************************************************************************************
End Class
