' Reassigns the current project's rows whose FIRMA is 268 to the project's own firm number,
' BAR_Global.PR_FIRMA, across twelve tables in a fixed order, and reports how many updates ran.
' For each table, one shared ODBC command selects the matching rows into a fresh DataTable through
' that table's data adapter. Then a new command per row runs an UPDATE keyed on that row's key
' columns. One counter accumulates successful updates across all tables, and six tables also add a
' line to the dtPROT protocol table. Unless the caller passes "Leise", a summary dialog follows,
' and when anything was counted the protocol is written to a text file and opened in Notepad.
Imports System.IO
Imports GL

Partial Friend Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _art only switches the closing output: "Leise" ends the method after the status text, and
    ''' any other value shows the summary dialog and may write the protocol file. The database work
    ''' runs the same either way, on the shared connection cnnPGMKAIBS, which must already be
    ''' usable.
    ''' </summary>
    Private Sub L_F268(_art As String)

        ' Row index reused by every table loop below; each For resets it to 0, so nothing carries
        ' over between tables.
        Dim zl As Integer
        Dim dateiname As String
        ' Writer for the protocol file; only created at the end, when lRecordcount is above zero.
        Dim oSWP1 As System.IO.StreamWriter

        Dim sql As String
        ' Total of UPDATE statements that finished without an exception, summed over all twelve
        ' tables. It counts executions, not affected rows: an UPDATE that matches no row still
        ' adds one.
        Dim lRecordcount As Integer


        ' The status text is set and the form refreshed so the message is painted before the long
        ' synchronous database work blocks the UI thread.
        MyBase.iBS_SetStatusText("Prüfung auf fehlerhafte Sätze aktiv...")
        Me.Refresh()

        ' The protocol table is rebuilt on each call, so lines from an earlier run never reach
        ' this run's file. Its single TEXT column holds one line per table that had rows.
        dtPROT = New DataTable("PROT")
        dtPROT.Columns.Add("TEXT", GetType(System.String))

        lRecordcount = 0

        ' Shared SELECT command, reused for all twelve tables; each block clears its parameters
        ' and replaces CommandText before filling.
        Dim odbc_cmd As New Odbc.OdbcCommand

        '###########################################################################################################
        'Dateneinträge aufräumen
        '###########################################################################################################
        odbc_cmd.Parameters.Clear()

        ' Only this first block has a visible error path: a failure in the KABPOS select shows an
        ' error dialog and ends the method. The later tables are then never processed.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            ' The firm value 268 is written literally in every SELECT and UPDATE below; only the
            ' project number and the new firm number come from BAR_Global.
            sql = "SELECT * FROM KABPOS WHERE FIRMA = 268 AND PROJEKT = ?"
            ' ODBC binds ? markers by position, not by name, so this single parameter fills the
            ' single ? in the statement.
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            ' The fill result replaces dtKABPOS completely. Any rows the field held before this
            ' call are discarded.
            daKABPOS.SelectCommand = odbc_cmd
            dtKABPOS = New DataTable()
            daKABPOS.Fill(dtKABPOS)

            ' With zero rows no protocol line is written and the loop is skipped, so a table with
            ' nothing to move leaves no trace in the file.
            If dtKABPOS.Rows.Count > 0 Then

                'PROTOKOLLEINTRAG
                drPROT = dtPROT.NewRow()
                ' The line records how many rows were selected, not how many updates succeeded.
                ' For example, 4 selected rows give "'4' Positionen" even if one UPDATE later
                ' throws.
                drPROT("TEXT") = "[KABPOS] Wiederherstellung von '" & dtKABPOS.Rows.Count & "' Positionen."
                dtPROT.Rows.Add(drPROT)

                ' Each row is updated on its own, so a failure on one row does not stop the rest
                ' of the table.
                For zl = 0 To dtKABPOS.Rows.Count - 1

                    ' A fresh command per row keeps each UPDATE's three positional parameters
                    ' separate from the shared SELECT command.
                    Dim cmdKABPOS As New Odbc.OdbcCommand()

                    cmdKABPOS.Parameters.Clear()

                    Try
                        cmdKABPOS.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABPOS SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ? AND OZ = ?"

                        ' KABPOS rows are matched on PROJEKT and OZ only. If two rows share an OZ,
                        ' the first UPDATE moves both, and the second iteration matches none yet
                        ' is still counted.
                        cmdKABPOS.CommandText = sql

                        ' The Add order must follow the ? order in the SQL: new FIRMA first, then
                        ' PROJEKT, then the key columns. Reordering these lines would bind values
                        ' to the wrong columns without any error.
                        cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        ' OZ is passed straight from the row object, so its value, including any
                        ' padding, comes from the selected data unchanged.
                        cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(zl).Item("OZ")

                        cmdKABPOS.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABPOS.ExecuteNonQuery()
                        ' Reached only when ExecuteNonQuery returns without throwing, so a failed
                        ' row leaves the count unchanged.
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        ' The per-row command is disposed in Finally, so it is released whether or
                        ' not the UPDATE succeeded.
                        If Not cmdKABPOS Is Nothing Then
                            cmdKABPOS.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception
            ' ASKText is emptied first so no entries from an earlier dialog remain. The T and B
            ' entries below are then filled in before BAR_Subs.ASK is called.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Wiederherstellen der Positionen!")
            PutItemID(BAR_Global.ASKText, "T1", "Nach Bestätigung (Enter) erhalten Sie weitergehende Informationen.")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            ' BI is "F" here, while the closing summary sets it to "I"; this is the only entry the
            ' two dialogs set differently apart from the texts.
            PutItemID(BAR_Global.ASKText, "BI", "F")
            ' DollarStatus is reset to 0 right before each BAR_Subs.ASK call, both here and in the
            ' summary.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' The Fehlermeldung object receives the current stack trace and the caught exception;
            ' its reference is not kept after construction.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            ' Leaving here skips the remaining tables, the summary dialog and the protocol file.
            ' KABPOS rows updated before the failure are not rolled back.
            Exit Sub

        Finally
            ' Runs after both the normal path and the error path, including the Exit Sub above.
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        ' odbc_cmd is reused for the next table; clearing its parameters leaves only the PROJEKT
        ' parameter added below, matching the one ? in the new SELECT.
        odbc_cmd.Parameters.Clear()

        ' OKABPOS uses the same pattern and the same OZ key as KABPOS but writes no protocol line.
        ' Its outer Catch is empty, so a select failure here just moves on to KABTL.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM OKABPOS WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daOKABPOS.SelectCommand = odbc_cmd
            dtOKABPOS = New DataTable()
            daOKABPOS.Fill(dtOKABPOS)

            ' Rows from this table raise lRecordcount but do not appear in the protocol file.
            If dtOKABPOS.Rows.Count > 0 Then

                For zl = 0 To dtOKABPOS.Rows.Count - 1

                    Dim cmdOKABPOS As New Odbc.OdbcCommand()

                    cmdOKABPOS.Parameters.Clear()

                    Try
                        cmdOKABPOS.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE OKABPOS SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ? AND OZ = ?"

                        cmdOKABPOS.CommandText = sql

                        cmdOKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdOKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        cmdOKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtOKABPOS.Rows(zl).Item("OZ")

                        cmdOKABPOS.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdOKABPOS.ExecuteNonQuery()
                        ' Counted into the same total as KABPOS, so the summary cannot tell the
                        ' tables apart.
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdOKABPOS Is Nothing Then
                            cmdOKABPOS.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        odbc_cmd.Parameters.Clear()

        ' KABTL rows carry a second key column, NR, so the UPDATE below matches on PROJEKT, OZ and
        ' NR.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM KABTL WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daKABTL.SelectCommand = odbc_cmd
            dtKABTL = New DataTable()
            daKABTL.Fill(dtKABTL)

            If dtKABTL.Rows.Count > 0 Then

                'PROTOKOLLEINTRAG
                drPROT = dtPROT.NewRow()
                ' Like the KABPOS line, this records the selected row count before any update
                ' runs.
                drPROT("TEXT") = "[KABTL] Wiederherstellung von '" & dtKABTL.Rows.Count & "' Teilleistungen."
                dtPROT.Rows.Add(drPROT)

                For zl = 0 To dtKABTL.Rows.Count - 1

                    Dim cmdKABTL As New Odbc.OdbcCommand()

                    cmdKABTL.Parameters.Clear()

                    Try
                        cmdKABTL.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABTL SET FIRMA = ? WHERE "
                        ' The statement is built in pieces, but the ? order stays FIRMA, PROJEKT,
                        ' OZ, NR, matching the Add calls below.
                        sql = sql & "FIRMA = 268 AND "
                        sql = sql & "PROJEKT = ? AND "
                        sql = sql & "OZ = ? AND "
                        sql = sql & "NR = ?"

                        cmdKABTL.CommandText = sql

                        cmdKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABTL.Rows(zl).Item("OZ")
                        ' NR is passed through iBSInt before binding as an ODBC Int, unlike OZ,
                        ' which is bound as the raw row value.
                        cmdKABTL.Parameters.Add("NR", Odbc.OdbcType.Int).Value = iBSInt(dtKABTL.Rows(zl).Item("NR"))

                        cmdKABTL.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABTL.ExecuteNonQuery()
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdKABTL Is Nothing Then
                            cmdKABTL.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        odbc_cmd.Parameters.Clear()

        ' KABEKT is keyed one level deeper than KABTL, on OZ, TL and NR, giving five positional
        ' parameters in all.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM KABEKT WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daKABEKT.SelectCommand = odbc_cmd
            dtKABEKT = New DataTable()
            daKABEKT.Fill(dtKABEKT)

            If dtKABEKT.Rows.Count > 0 Then

                'PROTOKOLLEINTRAG
                drPROT = dtPROT.NewRow()
                drPROT("TEXT") = "[KABEKT] Wiederherstellung von '" & dtKABEKT.Rows.Count & "' Einzelkosten."
                dtPROT.Rows.Add(drPROT)

                For zl = 0 To dtKABEKT.Rows.Count - 1

                    Dim cmdKABEKT As New Odbc.OdbcCommand()

                    cmdKABEKT.Parameters.Clear()

                    Try
                        cmdKABEKT.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABEKT SET FIRMA = ? WHERE "
                        sql = sql & "FIRMA = 268 AND "
                        sql = sql & "PROJEKT = ? AND "
                        sql = sql & "OZ = ? AND "
                        ' The ? for TL comes before the one for NR, so the TL Add line must stay
                        ' before the NR Add line.
                        sql = sql & "TL = ? AND "
                        sql = sql & "NR = ?"

                        cmdKABEKT.CommandText = sql

                        cmdKABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        cmdKABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABEKT.Rows(zl).Item("OZ")
                        ' Both TL and NR go through iBSInt and bind as Int.
                        cmdKABEKT.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(dtKABEKT.Rows(zl).Item("TL"))
                        cmdKABEKT.Parameters.Add("NR", Odbc.OdbcType.Int).Value = iBSInt(dtKABEKT.Rows(zl).Item("NR"))

                        cmdKABEKT.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABEKT.ExecuteNonQuery()
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdKABEKT Is Nothing Then
                            cmdKABEKT.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        odbc_cmd.Parameters.Clear()

        ' KABPON is matched on OZ alone, like KABPOS, and it does write a protocol line.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM KABPON WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daKABPON.SelectCommand = odbc_cmd
            dtKABPON = New DataTable()
            daKABPON.Fill(dtKABPON)

            If dtKABPON.Rows.Count > 0 Then

                'PROTOKOLLEINTRAG
                drPROT = dtPROT.NewRow()
                drPROT("TEXT") = "[KABPON] Wiederherstellung von '" & dtKABPON.Rows.Count & "' Positionsnotizen."
                dtPROT.Rows.Add(drPROT)

                For zl = 0 To dtKABPON.Rows.Count - 1

                    Dim cmdKABPON As New Odbc.OdbcCommand()

                    cmdKABPON.Parameters.Clear()

                    Try
                        cmdKABPON.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABPON SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ? AND OZ = ?"

                        cmdKABPON.CommandText = sql

                        ' Three parameters in the order FIRMA, PROJEKT, OZ, matching the three ?
                        ' markers.
                        cmdKABPON.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABPON.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        cmdKABPON.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPON.Rows(zl).Item("OZ")

                        cmdKABPON.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABPON.ExecuteNonQuery()
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdKABPON Is Nothing Then
                            cmdKABPON.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        odbc_cmd.Parameters.Clear()

        ' KABMED is keyed by ADRESSE instead of OZ.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM KABMED WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daKABMED.SelectCommand = odbc_cmd
            dtKABMED = New DataTable()
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count > 0 Then

                'PROTOKOLLEINTRAG
                drPROT = dtPROT.NewRow()
                drPROT("TEXT") = "[KABMED] Wiederherstellung von '" & dtKABMED.Rows.Count & "' Mengenansätzen."
                dtPROT.Rows.Add(drPROT)

                For zl = 0 To dtKABMED.Rows.Count - 1

                    Dim cmdKABMED As New Odbc.OdbcCommand()

                    cmdKABMED.Parameters.Clear()

                    Try
                        cmdKABMED.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABMED SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ? AND ADRESSE = ?"

                        cmdKABMED.CommandText = sql

                        cmdKABMED.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        ' ADRESSE is passed as the raw row value and bound as Char, without iBSStr
                        ' or Trim.
                        cmdKABMED.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = dtKABMED.Rows(zl).Item("ADRESSE")

                        cmdKABMED.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABMED.ExecuteNonQuery()
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdKABMED Is Nothing Then
                            cmdKABMED.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        odbc_cmd.Parameters.Clear()

        ' KABME4 mirrors KABMED, keyed on ADRESSE, but adds no protocol line.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM KABME4 WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daKABME4.SelectCommand = odbc_cmd
            dtKABME4 = New DataTable()
            daKABME4.Fill(dtKABME4)

            If dtKABME4.Rows.Count > 0 Then

                For zl = 0 To dtKABME4.Rows.Count - 1

                    Dim cmdKABME4 As New Odbc.OdbcCommand()

                    cmdKABME4.Parameters.Clear()

                    Try
                        cmdKABME4.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABME4 SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ? AND ADRESSE = ?"

                        cmdKABME4.CommandText = sql

                        cmdKABME4.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABME4.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        cmdKABME4.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = dtKABME4.Rows(zl).Item("ADRESSE")

                        cmdKABME4.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABME4.ExecuteNonQuery()
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdKABME4 Is Nothing Then
                            cmdKABME4.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        odbc_cmd.Parameters.Clear()

        ' KABKTM matches on BLATT, OZ and KTR; it writes no protocol line.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM KABKTM WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daKABKTM.SelectCommand = odbc_cmd
            dtKABKTM = New DataTable()
            daKABKTM.Fill(dtKABKTM)

            If dtKABKTM.Rows.Count > 0 Then

                For zl = 0 To dtKABKTM.Rows.Count - 1

                    Dim cmdKABKTM As New Odbc.OdbcCommand()

                    cmdKABKTM.Parameters.Clear()

                    Try
                        cmdKABKTM.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABKTM SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ? AND BLATT = ? AND OZ = ? AND KTR = ?"

                        cmdKABKTM.CommandText = sql

                        cmdKABKTM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABKTM.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        ' BLATT and KTR are passed through iBSStr and trimmed before binding,
                        ' while OZ is passed untrimmed. For a fixed-width Char column, a
                        ' trailing-space difference can therefore decide whether a row matches.
                        cmdKABKTM.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(dtKABKTM.Rows(zl).Item("BLATT")).Trim
                        cmdKABKTM.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABKTM.Rows(zl).Item("OZ")
                        cmdKABKTM.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = iBSStr(dtKABKTM.Rows(zl).Item("KTR")).Trim

                        cmdKABKTM.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABKTM.ExecuteNonQuery()
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdKABKTM Is Nothing Then
                            cmdKABKTM.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        odbc_cmd.Parameters.Clear()

        ' KABAOP is keyed on OZ only and writes no protocol line.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM KABAOP WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daKABAOP.SelectCommand = odbc_cmd
            dtKABAOP = New DataTable()
            daKABAOP.Fill(dtKABAOP)

            If dtKABAOP.Rows.Count > 0 Then

                For zl = 0 To dtKABAOP.Rows.Count - 1

                    Dim cmdKABAOP As New Odbc.OdbcCommand()

                    cmdKABAOP.Parameters.Clear()

                    Try
                        cmdKABAOP.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABAOP SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ? AND OZ = ?"

                        cmdKABAOP.CommandText = sql

                        cmdKABAOP.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABAOP.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        cmdKABAOP.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABAOP.Rows(zl).Item("OZ")

                        cmdKABAOP.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABAOP.ExecuteNonQuery()
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdKABAOP Is Nothing Then
                            cmdKABAOP.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        odbc_cmd.Parameters.Clear()

        ' KABGOZ matches on GEWERK, OZ and SUB, and it is the last table that writes a protocol
        ' line.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM KABGOZ WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daKABGOZ.SelectCommand = odbc_cmd
            dtKABGOZ = New DataTable()
            daKABGOZ.Fill(dtKABGOZ)

            If dtKABGOZ.Rows.Count > 0 Then

                'PROTOKOLLEINTRAG
                drPROT = dtPROT.NewRow()
                drPROT("TEXT") = "[KABGOZ] Wiederherstellung von '" & dtKABGOZ.Rows.Count & "' Gewerkepositionen."
                dtPROT.Rows.Add(drPROT)

                For zl = 0 To dtKABGOZ.Rows.Count - 1

                    Dim cmdKABGOZ As New Odbc.OdbcCommand()

                    cmdKABGOZ.Parameters.Clear()

                    Try
                        cmdKABGOZ.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABGOZ SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ? AND GEWERK = ? AND OZ = ? AND SUB = ?"

                        cmdKABGOZ.CommandText = sql

                        cmdKABGOZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABGOZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        ' GEWERK is passed through iBSStr and trimmed, the same treatment as BLATT
                        ' and KTR in KABKTM.
                        cmdKABGOZ.Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = iBSStr(dtKABGOZ.Rows(zl).Item("GEWERK")).Trim
                        cmdKABGOZ.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABGOZ.Rows(zl).Item("OZ")
                        ' SUB is bound as Int through iBSInt; its Add line must stay last to match
                        ' the final ?.
                        cmdKABGOZ.Parameters.Add("SUB", Odbc.OdbcType.Int).Value = iBSInt(dtKABGOZ.Rows(zl).Item("SUB"))

                        cmdKABGOZ.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABGOZ.ExecuteNonQuery()
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdKABGOZ Is Nothing Then
                            cmdKABGOZ.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        odbc_cmd.Parameters.Clear()

        ' KABPOT is keyed on OZ plus the integer IDENT and writes no protocol line.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM KABPOT WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daKABPOT.SelectCommand = odbc_cmd
            dtKABPOT = New DataTable()
            daKABPOT.Fill(dtKABPOT)

            If dtKABPOT.Rows.Count > 0 Then

                For zl = 0 To dtKABPOT.Rows.Count - 1

                    Dim cmdKABPOT As New Odbc.OdbcCommand()

                    cmdKABPOT.Parameters.Clear()

                    Try
                        cmdKABPOT.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABPOT SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ? AND OZ = ? AND IDENT = ?"

                        cmdKABPOT.CommandText = sql

                        cmdKABPOT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABPOT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        cmdKABPOT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOT.Rows(zl).Item("OZ")
                        ' IDENT goes through iBSInt and fills the fourth ?.
                        cmdKABPOT.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(dtKABPOT.Rows(zl).Item("IDENT"))

                        cmdKABPOT.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABPOT.ExecuteNonQuery()
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdKABPOT Is Nothing Then
                            cmdKABPOT.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        odbc_cmd.Parameters.Clear()

        ' KABPOV, the last table, is keyed on OZ plus the integer NUMMER; it writes no protocol
        ' line.
        Try
            odbc_cmd.Connection = cnnPGMKAIBS

            'SQL-String
            sql = "SELECT * FROM KABPOV WHERE FIRMA = 268 AND PROJEKT = ?"
            odbc_cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            odbc_cmd.CommandText = sql
            odbc_cmd.CommandType = CommandType.Text

            daKABPOV.SelectCommand = odbc_cmd
            dtKABPOV = New DataTable()
            daKABPOV.Fill(dtKABPOV)

            If dtKABPOV.Rows.Count > 0 Then

                For zl = 0 To dtKABPOV.Rows.Count - 1

                    Dim cmdKABPOV As New Odbc.OdbcCommand()

                    cmdKABPOV.Parameters.Clear()

                    Try
                        cmdKABPOV.Connection = cnnPGMKAIBS

                        'SQL-String
                        sql = "UPDATE KABPOV SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ? AND OZ = ? AND NUMMER = ?"

                        cmdKABPOV.CommandText = sql

                        cmdKABPOV.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABPOV.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        cmdKABPOV.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOV.Rows(zl).Item("OZ")
                        ' NUMMER goes through iBSInt and fills the fourth ?.
                        cmdKABPOV.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(dtKABPOV.Rows(zl).Item("NUMMER"))

                        cmdKABPOV.CommandType = CommandType.Text

                        'SQL-Command ausführen
                        cmdKABPOV.ExecuteNonQuery()
                        lRecordcount = lRecordcount + 1

                    Catch ex As Exception

                    Finally
                        If Not cmdKABPOV Is Nothing Then
                            cmdKABPOV.Dispose()
                        End If
                    End Try

                Next zl

            End If


        Catch ex As Exception

        Finally
            If Not odbc_cmd Is Nothing Then
                odbc_cmd.Dispose()
            End If
        End Try


        'AUFRÄUMENDES
        MyBase.iBS_SetStatusText("Prüfung Ende...")

        ' Refreshing repaints the form with the final status before any dialog opens or the method
        ' returns.
        Me.Refresh()

        ' The comparison is exact and case-sensitive. For example, "leise" does not match, so the
        ' summary dialog and the possible protocol file still follow.
        If _art = "Leise" Then
            Exit Sub
        End If

        BAR_Global.ASKText = ""
        ' The dialog shows the combined total. For example, 3 KABPOS updates plus 2 KABTL updates
        ' and nothing else give "Es wurden '5' Sätze wieder hergestellt".
        PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & lRecordcount & "' Sätze wieder hergestellt")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        ' BI is "I" for this summary, in contrast to "F" on the KABPOS error dialog.
        PutItemID(BAR_Global.ASKText, "BI", "I")
        BAR_Global.DollarStatus = 0
        ' The dialog is shown even when lRecordcount is 0; only the file output below depends on
        ' the count.
        BAR_Subs.ASK()

        ' A run with updates only in tables that write no protocol lines still produces a file,
        ' holding just the header line.
        If lRecordcount > 0 Then
            'PROTOKOLL AUSGABEN
            dateiname = BAR_Global.TMPDIR & "\" & NameOf(KABGL113) & "_F268_" & AppVar.BENUTZER & ".txt"
            ' File.CreateText creates the file or overwrites an existing one at that path, so only
            ' the latest protocol is kept.
            oSWP1 = IO.File.CreateText(dateiname)
            ' Date.Now is turned into text with the current culture's default format, so the
            ' header's date layout follows the machine settings.
            oSWP1.Write("Protokoll Wiederherstellung: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf)

            ' Lines appear in the order the table blocks ran: KABPOS, KABTL, KABEKT, KABPON,
            ' KABMED, then KABGOZ, each only if that table had rows.
            For Each drTEXT As DataRow In dtPROT.Rows
                oSWP1.Write(drTEXT("TEXT") & vbCrLf)
            Next drTEXT

            ' Closing the writer flushes and releases the file before Notepad opens it.
            oSWP1.Close()

            ' Process.Start returns once Notepad is launched; the method does not wait for the
            ' editor to close.
            Process.Start("notepad.exe", dateiname)
        End If

    End Sub

End Class
