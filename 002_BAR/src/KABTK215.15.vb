' Loads the current project's KABPOS positions into the shared table dtKABPOS, choosing filter and
' sort order from the mode string P_SORT, and reports the hit count through HITS and L_PB_ANZ.
' Every mode runs a positional ODBC query on cnnPGMKAIBS through the shared adapter daKABPOS,
' limited to the firm and project held in BAR_Global and to OZ values above a fixed string. When a
' filtering mode finds nothing, a one-button message is built in BAR_Global.ASKText and shown via
' ASK, DollarStatus is left at -1 and OZANZ is shown again. When the unfiltered default mode finds
' nothing, the message is shown and the form closes. Errors go to GL.Fehlermeldung, and the
' command is disposed on every path.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports GL.UFModule

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm



    ''' <summary>
    ''' Reads P_SORT, BAR_Global.PR_FIRMA, BAR_Global.PROJEKT_NR, tsm_KEIHT and tsm_Textsuche at
    ''' call time, so these must be set before calling. It has no return value and reports through
    ''' fields instead: dtKABPOS, HITS, DollarStatus, LEPO and the visibility of OZANZ.
    ''' </summary>
    Private Sub L_OZ_LESEN()

        Dim cmdKABPOS As System.Data.Odbc.OdbcCommand

        ' Reset first, so a successful load leaves DollarStatus at 0 as far as this method goes.
        ' Only the empty-result exits of the filtering modes set it to -1.
        BAR_Global.DollarStatus = 0
        ' Cleared before every load, whichever mode runs and whether or not the query succeeds.
        LEPO = ""

        ' Stays hidden during the load. Within this method it is shown again only on the no-hit
        ' exits of the filtering modes and in the error handler; after a successful load it
        ' remains hidden here.
        OZANZ.Hide()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        cmdKABPOS = New System.Data.Odbc.OdbcCommand
        cmdKABPOS.Parameters.Clear()

        Try

            ' SORTIERUNG OZ
            '==============
            If P_SORT = "OHNE" Then

                ' Gewählten Datensatz laden
                '==========================
                cmdKABPOS.Connection = cnnPGMKAIBS

                ' OHNE keeps only rows whose EP_KAL and EP_ZIEL are both exactly zero. For
                ' example, a row with EP_KAL 0 and EP_ZIEL 12.50 is excluded.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_KAL = ? AND EP_ZIEL = ? ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                ' OZ is compared as character data with this fixed string, so only rows whose OZ
                ' sorts above it under the database collation are read. Every branch uses the same
                ' bound, so a change here must be repeated in all of them.
                cmdKABPOS.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                ' ODBC binds the ? markers by position, not by parameter name. This call fills the
                ' fourth marker (KZ_STUFE), so it must stay between the OZ value and the EP_KAL
                ' value.
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_KAL", System.Data.Odbc.OdbcType.Decimal).Value = 0
                cmdKABPOS.Parameters.Add("EP_ZIEL", System.Data.Odbc.OdbcType.Decimal).Value = 0
                cmdKABPOS.CommandType = CommandType.Text

                ' The adapter is shared by all modes and takes whichever command the branch built.
                ' Fill opens cnnPGMKAIBS itself if it is closed and restores the closed state
                ' afterwards.
                daKABPOS.SelectCommand = cmdKABPOS

                ' A new table is assigned before Fill. After an empty result, dtKABPOS therefore
                ' holds no rows from a previous mode, and new rows are never appended to old ones.
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    ' ASKText is rebuilt from empty on each use. PutItemID stores the message
                    ' under T0 and OK under B0, and blanks every other T and B key, so no text
                    ' from an earlier dialog carries over.
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Keine 'nicht kalkulierten' Positionen gefunden")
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
                    PutItemID(BAR_Global.ASKText, "BI", "I")

                    ' DollarStatus is cleared just before ASK and set to -1 just after. Whatever
                    ' ASK leaves in it, a filtering mode with no rows therefore always ends with
                    ' -1.
                    BAR_Global.DollarStatus = 0
                    ASK()
                    BAR_Global.DollarStatus = -1

                    ' Leaves before HITS and L_PB_ANZ are reached, so HITS keeps its value from
                    ' the previous load even though dtKABPOS is now empty.
                    OZANZ.Show()
                    Exit Sub

                End If


            ElseIf P_SORT = "FEST" Then

                ' Gewählten Datensatz laden
                '==========================
                cmdKABPOS.Connection = cnnPGMKAIBS

                ' FEST keeps rows with a nonzero EP_ZIEL and does not test EP_KAL. This query
                ' therefore has one decimal parameter fewer than the OHNE query, and the
                ' parameters below must match that count.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL <> ? ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_ZIEL", System.Data.Odbc.OdbcType.Decimal).Value = 0
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Keine Festpreispositionen gefunden")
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
                    PutItemID(BAR_Global.ASKText, "BI", "I")

                    BAR_Global.DollarStatus = 0
                    ASK()
                    BAR_Global.DollarStatus = -1

                    OZANZ.Show()
                    Exit Sub

                End If


            ElseIf P_SORT = "NEGATIV" Then

                ' Gewählten Datensatz laden
                '==========================
                cmdKABPOS.Connection = cnnPGMKAIBS

                ' A row qualifies if either price is below zero; for example, EP_KAL 10 with
                ' EP_ZIEL -2 is listed. The two 0 values below fill the two markers inside the
                ' parentheses in order.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND (EP_KAL < ? OR EP_ZIEL < ?) ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_KAL", System.Data.Odbc.OdbcType.Decimal).Value = 0
                cmdKABPOS.Parameters.Add("EP_ZIEL", System.Data.Odbc.OdbcType.Decimal).Value = 0
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Keine Positionen mit Negativpreisen gefunden")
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
                    PutItemID(BAR_Global.ASKText, "BI", "I")

                    BAR_Global.DollarStatus = 0
                    ASK()
                    BAR_Global.DollarStatus = -1

                    OZANZ.Show()
                    Exit Sub

                End If


            ElseIf P_SORT = "UMSATZ" Then

                ' Gewählten Datensatz laden
                '==========================
                cmdKABPOS.Connection = cnnPGMKAIBS

                ' UMSATZ, EP and LVMENGE only reorder the rows with KZ_STUFE false, sorting by
                ' GP_KAL, EP_KAL and LV_MENGE respectively, highest first. These three modes have
                ' no empty-result message, so with no rows they reach L_PB_ANZ with HITS 0.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY GP_KAL DESC"

                cmdKABPOS.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

            ElseIf P_SORT = "EP" Then

                ' Gewählten Datensatz laden
                '==========================
                cmdKABPOS.Connection = cnnPGMKAIBS

                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY EP_KAL DESC"

                cmdKABPOS.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

            ElseIf P_SORT = "LVMENGE" Then

                ' Gewählten Datensatz laden
                '==========================
                cmdKABPOS.Connection = cnnPGMKAIBS

                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY LV_MENGE DESC"

                cmdKABPOS.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

            ElseIf P_SORT = "TEXTSUCHE" Then

                ' Gewählten Datensatz laden
                '==========================
                cmdKABPOS.Connection = cnnPGMKAIBS

                ' Text search keeps the OZ order. The case-insensitive test relies on both sides
                ' being lowercased: LOWER in SQL and LCase on the search text.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND LOWER(TEXT) LIKE ? ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                ' The search text is wrapped in %, making this a "contains" test; for example,
                ' 'Beton' becomes '%beton%'. An empty box gives '%%', which matches every row with
                ' non-null TEXT. Any % or _ the user types also acts as a LIKE wildcard.
                cmdKABPOS.Parameters.Add("TEXT", System.Data.Odbc.OdbcType.Char).Value = "%" & LCase(tsm_Textsuche.Text) & "%"
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    ' The message quotes the search text as typed, not the lowercased form sent to
                    ' the database.
                    PutItemID(BAR_Global.ASKText, "T0", "Keine Positionen mit dem Text '" & tsm_Textsuche.Text & "' gefunden")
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
                    PutItemID(BAR_Global.ASKText, "BI", "I")

                    BAR_Global.DollarStatus = 0
                    ASK()
                    BAR_Global.DollarStatus = -1

                    OZANZ.Show()
                    Exit Sub
                End If

            ElseIf P_SORT = "WIEDER_VL" Then

                ' Gewählten Datensatz laden
                '==========================
                cmdKABPOS.Connection = cnnPGMKAIBS

                ' WIEDER_VL combines two flag conditions: KZ_STUFE bound as False and KZ_KAL bound
                ' as True.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND KZ_KAL = ? ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                ' Must come after the KZ_STUFE call, because KZ_KAL is the fifth marker in the SQL
                ' above.
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_KAL", True)
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Keine Wiedervorlagepositionen gefunden")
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
                    PutItemID(BAR_Global.ASKText, "BI", "I")

                    BAR_Global.DollarStatus = 0
                    ASK()
                    BAR_Global.DollarStatus = -1

                    OZANZ.Show()
                    Exit Sub

                End If

            Else

                ' Unlike every other branch, the default query adds no KZ_STUFE condition, so rows
                ' are read whatever their KZ_STUFE value.
                cmdKABPOS.Parameters.Clear()

                ' Gewählten Datensatz laden
                '==========================
                cmdKABPOS.Connection = cnnPGMKAIBS

                ' tsm_KEIHT.Checked is read here and again below. Both reads decide together
                ' whether the query has three or four markers, so they must stay in step. When it
                ' is checked, rows with POSART 'HT' are left out.
                If tsm_KEIHT.Checked Then
                    cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND POSART <> ? ORDER BY OZ"
                Else
                    cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                End If

                cmdKABPOS.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                If tsm_KEIHT.Checked Then cmdKABPOS.Parameters.Add("POSART", System.Data.Odbc.OdbcType.Char).Value = "HT"
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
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
                    ' Uses 'F' under BI, where the filtering modes use 'I'.
                    PutItemID(BAR_Global.ASKText, "BI", "F")

                    BAR_Global.DollarStatus = 0
                    ASK()
                    ' Closes the form instead of re-showing OZANZ. DollarStatus is not forced to
                    ' -1 on this path.
                    Me.Close()
                    Exit Sub
                End If

            End If

            ' Reached when rows were found, or in UMSATZ, EP or LVMENGE mode with possibly none.
            ' HITS is always taken from the table that was just filled.
            HITS = dtKABPOS.Rows.Count
            ' Passes the mode string 'EIN' together with the row count just stored in HITS.
            L_PB_ANZ("EIN", HITS)


        Catch ex As Exception

            ' The exception is handed to GL.Fehlermeldung together with the current stack trace.
            ' The method then carries on instead of rethrowing.
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' If the failure came before dtKABPOS was replaced, this counts the previous load's
            ' table. If Fill failed, it counts whatever rows the new table received, and it gives
            ' 0 if dtKABPOS was never assigned.
            HITS = If(dtKABPOS Is Nothing, 0, dtKABPOS.Rows.Count)
            ' Re-shown so that it is not left hidden after an error.
            OZANZ.Show()

        Finally

            ' Runs on every exit, including the Exit Sub paths inside Try. Disposing the command
            ' does not close or dispose cnnPGMKAIBS.
            If cmdKABPOS IsNot Nothing Then cmdKABPOS.Dispose()

        End Try


    End Sub

End Class
