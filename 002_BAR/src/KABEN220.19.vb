' Loads the KABPOS positions of one company and project into dtKABPOS through the shared data
' adapter daKABPOS. The mode in P_SORT picks the rows and the sort order. The filtered modes show
' a one-button message dialog when nothing is found and return early. The unfiltered default mode
' closes the form when the project has no positions. Database errors are caught and passed to
' Fehlermeldung instead of being rethrown, and the command is always disposed on the way out.
Imports System.Data.Odbc
Imports GL

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' The program this screen runs in (BAR).
    Dim L_RUFAPPLICATION As String = My.Application.Info.AssemblyName

    ''' <summary>
    ''' Reads P_SORT, PR_FIRMA, PROJEKT_NR, tsm_Textsuche and tsm_KEIHT. Replaces dtKABPOS with a
    ''' fresh table. It needs cnnPGMKAIBS to be usable before the call. It does not restore the
    ''' cursor or the OZANZ control except on the early-exit paths shown below.
    ''' </summary>
    Private Sub L_OZ_LESEN()

        ' The status text is set and the form repainted before the blocking query, so the message
        ' is visible while Fill runs.
        iBS_SetStatusText("Einlesen Positionen (Datenbankabfrage) aktiv...")
        refresh()
        ' DollarStatus is reset here only when the running assembly is named BAR; the dialog paths
        ' below set it unconditionally.
        If (L_RUFAPPLICATION = "BAR") Then
            DollarStatus = 0
        End If
        ' OZANZ stays hidden while loading. This method shows it again only on the empty-result
        ' paths of the filtered modes.
        OZANZ.Hide()
        Cursor.Current = Cursors.WaitCursor

        ' ODBC binds ? placeholders by position, not by parameter name. In every branch, the order
        ' of the Add and MacheCmdParameterBool calls must match the order of the ? marks in
        ' CommandText.
        Dim cmdDB As New OdbcCommand

        cmdDB.Parameters.Clear()

        Try
            ' P_SORT is matched against fixed strings. Any other value, including an empty one,
            ' falls through to the unfiltered default branch at the end.
            If P_SORT = "OHNE" Then
                With cmdDB
                    .Connection = cnnPGMKAIBS
                    ' Mode OHNE keeps only rows where both EP_KAL and EP_ZIEL equal 0. For
                    ' example, a row with EP_KAL 0 and EP_ZIEL 4.20 is excluded.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? " &
                                   "AND KZ_STUFE = ? AND EP_KAL = ? AND EP_ZIEL = ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    ' OZ is compared as a character string with this fixed literal, so only rows
                    ' whose OZ sorts after it under the database collation are returned. The same
                    ' literal is used in every branch.
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    ' This call sits at the position of the KZ_STUFE placeholder, between the OZ
                    ' and EP_KAL parameters, which keeps the positional binding aligned.
                    DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_STUFE", False)
                    .Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0
                    .Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0
                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = cmdDB
                ' A new DataTable is created before each Fill, so rows from an earlier load are
                ' dropped rather than merged into the old table.
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                ' No matching rows: a message is built and shown, and the method leaves without
                ' touching the grid data further.
                If dtKABPOS.Rows.Count = 0 Then
                    ' ASKText is emptied first so that no entries from an earlier dialog remain.
                    ' Only T0 (text) and B0 (button) get content; the other slots are set to empty
                    ' strings.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine 'nicht kalkulierten' Positionen gefunden")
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
                    ' DollarStatus is 0 while ASK runs and -1 after it returns, the same sequence
                    ' used in every filtered branch.
                    DollarStatus = 0
                    ASK()
                    DollarStatus = -1
                    ' OZANZ is shown again here because the normal end of the method leaves it
                    ' hidden.
                    OZANZ.Show()
                    Exit Sub
                End If
            ElseIf P_SORT = "FEST" Then
                With cmdDB
                    .Connection = cnnPGMKAIBS
                    ' Mode FEST keeps rows whose EP_ZIEL is not 0, whatever EP_KAL holds.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? " &
                                   "AND KZ_STUFE = ? AND EP_ZIEL <> ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_STUFE", False)
                    .Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0
                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = cmdDB
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Festpreispositionen gefunden")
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
                    DollarStatus = -1
                    OZANZ.Show()
                    Exit Sub
                End If
            ElseIf P_SORT = "NEGATIV" Then
                With cmdDB
                    .Connection = cnnPGMKAIBS
                    ' Mode NEGATIV keeps a row if either price is below zero. For example, EP_KAL
                    ' 12.50 and EP_ZIEL -3.00 qualifies because of the OR. The two 0 parameters
                    ' bind in the order EP_KAL, then EP_ZIEL.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? " &
                                   "AND KZ_STUFE = ? AND (EP_KAL < ? OR EP_ZIEL < ?) ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_STUFE", False)
                    .Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0
                    .Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0
                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = cmdDB
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen mit Negativpreisen gefunden")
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
                    DollarStatus = -1
                    OZANZ.Show()
                    Exit Sub
                End If
            ElseIf P_SORT = "UMSATZ" Then
                With cmdDB
                    .Connection = cnnPGMKAIBS
                    ' Modes UMSATZ, EP and LVMENGE apply no extra filter beyond KZ_STUFE. They
                    ' differ only in the descending sort column: GP_KAL, EP_KAL or LV_MENGE.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? " &
                                   "AND KZ_STUFE = ? ORDER BY GP_KAL DESC"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_STUFE", False)
                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = cmdDB
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            ElseIf P_SORT = "EP" Then
                With cmdDB
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? " &
                                   "AND KZ_STUFE = ? ORDER BY EP_KAL DESC"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_STUFE", False)
                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = cmdDB
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            ElseIf P_SORT = "LVMENGE" Then
                With cmdDB
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? " &
                                   "AND KZ_STUFE = ? ORDER BY LV_MENGE DESC"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_STUFE", False)
                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = cmdDB
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            ElseIf P_SORT = "TEXTSUCHE" Then
                With cmdDB
                    .Connection = cnnPGMKAIBS
                    ' Mode TEXTSUCHE lowers both the column and the search text, so the match
                    ' ignores case.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? " &
                                   "AND KZ_STUFE = ? AND LOWER(TEXT) LIKE ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_STUFE", False)
                    ' The input is wrapped in % on both sides. For example, "Beton" becomes
                    ' "%beton%" and matches the text "Stahlbeton C25". Any % or _ the user types
                    ' also acts as a LIKE wildcard.
                    .Parameters.Add("TEXT", OdbcType.Char).Value = "%" & LCase(tsm_Textsuche.Text) & "%"

                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = cmdDB
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    ' The message repeats the search text as typed, before lowercasing.
                    PutItemID(ASKText, "T0", "Keine Positionen mit dem Text '" & tsm_Textsuche.Text & "' gefunden")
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
                    DollarStatus = -1
                    OZANZ.Show()
                    Exit Sub
                End If
            ElseIf P_SORT = "WIEDER_VL" Then
                With cmdDB
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? " &
                                   "AND KZ_STUFE = ? AND KZ_KAL = ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_STUFE", False)
                    DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_KAL", True)
                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = cmdDB
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Wiedervorlagepositionen gefunden")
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
                    DollarStatus = -1
                    OZANZ.Show()
                    Exit Sub
                End If
            Else
                ' The default branch clears the parameters again before building its own command.
                ' It is the only branch without a KZ_STUFE filter, so rows of every KZ_STUFE value
                ' are loaded.
                With cmdDB
                    .Parameters.Clear()

                    .Connection = cnnPGMKAIBS
                    ' With tsm_KEIHT checked, rows whose POSART is HT are left out. The extra
                    ' placeholder and the parameter at the later check must both be present, or
                    ' both absent.
                    If tsm_KEIHT.Checked = True Then
                        .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND POSART <> ? ORDER BY OZ"
                    Else
                        .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"

                    End If
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"

                    ' This is checked separately from the CommandText choice, so the two
                    ' conditions must stay the same for the parameter count to match the
                    ' placeholders.
                    If tsm_KEIHT.Checked = True Then
                        .Parameters.Add("POSART", OdbcType.Char).Value = "HT"
                    End If

                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = cmdDB
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)


                ' An empty result here means the project has no positions after the OZ limit, so
                ' the screen cannot continue.
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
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
                    ASK()
                    ' The form is closed after the dialog instead of returning to the list.
                    Me.Close()
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ' The stack trace is captured at the catch site and handed to Fehlermeldung together
            ' with the exception. The error is not rethrown, so the caller sees a normal return.
            ' If Fill failed, dtKABPOS may be a new table that is empty or only partly filled.
            Dim ST As New StackTrace()
            Dim FM As New Fehlermeldung(ST, ex, False)
        Finally
            ' The command is disposed whether or not the query succeeded, including on the early
            ' Exit Sub paths, because Finally runs for those as well.
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
            cmdDB = Nothing
        End Try

    End Sub

End Class
