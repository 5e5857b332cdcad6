' Loads KABPOS rows for the current firm (PR_FIRMA) and project (PROJEKT_NR) over the ODBC
' connection cnnPGMKAIBS into the shared table dtKABPOS. Each method replaces that table and the
' SelectCommand of the shared adapter daKABPOS, so whichever method ran last owns their contents.
' L_ANZ_OZ fills the detail fields for the grid's active row: it splits the row's OZ through
' KAS113_LSHIFT, then reads the row's text. L_ANZ_UM toggles P_TREE and hands over to L_OZ_TREE.
' L_OZ_LESEN picks a filter and sort order from P_SORT and publishes the hit count in HITS and
' ANZ_OZ. Read errors are caught and shown in an ASK dialog or a Fehlermeldung, not rethrown.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Precondition: OZANZ has an active row, because its OZ cell is read directly with no check
    ''' for Nothing. The detail fields are only written once the matching KABPOS row has been found.
    ''' </summary>
    Private Sub L_ANZ_OZ()
        Dim TEMPOZ As String

        TEMPOZ = CStr(OZANZ.ActiveRow.Cells("OZ").Value)

        ' Both KAS113_LSHIFT calls get the same OZ and the same G_OZST*, G_OZPOS, G_OZIND and
        ' G_DROZ arguments. The only difference is that the first targets the _ALT controls and
        ' the second the _NEU controls.
        KAS113_LSHIFT(TEMPOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS,
                      G_OZIND, ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value,
                      ST1_ALT.Value, POS_ALT.Value, IND_ALT.Value, G_DROZ)

        KAS113_LSHIFT(TEMPOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS,
                      G_OZIND, ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value,
                      ST1_NEU.Value, POS_NEU.Value, IND_NEU.Value, G_DROZ)

        Dim READ_KABPOS As New OdbcCommand


        READ_KABPOS.Parameters.Clear()
        Try

            With READ_KABPOS
                .Connection = cnnPGMKAIBS
                ' ODBC binds "?" placeholders by position, not by name, so the parameters must be
                ' added in the same order as FIRMA, PROJEKT and OZ appear in the SQL.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' The OZ is read from the grid cell again here through iBSStr, rather than reusing
                ' TEMPOZ.
                .Parameters.Add("OZ", OdbcType.Char).Value = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
                .CommandType = CommandType.Text
            End With
            daKABPOS.SelectCommand = READ_KABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' Exit Sub inside the Try still runs the Finally block. When no row matches, the
            ' status text and H_LANG keep their previous values, but dtKABPOS has already been
            ' replaced by the empty table.
            If dtKABPOS.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            ' The ASK dialog is built from keyed entries T0–T5, B0–B5 and BI. Only T0, B0 and BI
            ' get values here; every other key is set to an empty string explicitly. DollarStatus
            ' is reset to 0 before ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Kann die Position nicht lesen")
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
            Exit Sub
        Finally
            ' This runs on every exit path: normal completion, the empty-result Exit Sub and the
            ' Exit Sub after the error dialog.
            If Not READ_KABPOS Is Nothing Then READ_KABPOS.Dispose()
        End Try

        ' Only row 0 is used, so if several rows share this OZ, the first one returned decides the
        ' texts.
        iBS_SetStatusText(iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim)

        Refresh()

        H_LANG.Appearance.ForeColor = FARBE_ANZ_V
        H_LANG.Appearance.BackColor = FARBE_ANZ_H
        ' LANG is shown when it is non-empty after trimming; otherwise the short TEXT column fills
        ' H_LANG instead.
        H_LANG.Value = iBSStr(dtKABPOS.Rows(0)("LANG")).Trim
        If H_LANG.Value = "" Then
            H_LANG.Value = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim
        End If

    End Sub

    ''' <summary>
    ''' Switches between two grid modes using P_TREE. The flag is flipped before any loading, so
    ''' each call takes the opposite branch from the previous one.
    ''' </summary>
    Private Sub L_ANZ_UM()

        ' The grid's binding is cleared before either branch runs, so OZANZ is unbound while
        ' L_OZ_TREE builds the new view.
        OZANZ.DataSource = Nothing

        If P_TREE = True Then
            P_TREE = False
            L_OZ_TREE()
        Else
            P_TREE = True
            Dim READ_KABPOS As New OdbcCommand
            Try
                With READ_KABPOS
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    ' This fixed string is a lower bound: only rows whose OZ compares greater than
                    ' it under the database's character ordering are returned, in OZ order.
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = READ_KABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                Dim TEMPOZ As String = ""
                ' Each OZ is split into the G_ST*, G_POS and G_IND globals. The loop stops at the
                ' first row where G_POS comes back non-empty. If no row qualifies, the globals
                ' keep whatever the last call left, or their earlier values when there are no
                ' rows.
                For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                    TEMPOZ = iBSStr(dtKABPOS.Rows(i)("OZ"))
                    KAS113_LSHIFT(TEMPOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    If G_POS <> "" Then Exit For
                Next
                ' L_OZ_TREE is called whether or not the loop found a row with a position part.
                L_OZ_TREE()
            Catch ex As Exception
                ' When this handler runs, P_TREE has already been set to True, so the next call
                ' takes the first branch even though loading failed.
                Dim STTR As New StackTrace
                Dim FICO As New Fehlermeldung(STTR, ex)
                Exit Sub
            Finally
                If Not READ_KABPOS Is Nothing Then READ_KABPOS.Dispose()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Chooses one of seven queries by exact match on P_SORT; any other value falls through to the
    ''' unfiltered Else query. Every branch uses the same lower bound on OZ. All branches except
    ''' Else also require KZ_STUFE to be False.
    ''' </summary>
    Private Sub L_OZ_LESEN()
        Cursor.Current = Cursors.WaitCursor
        Dim READ_KABPOSS As New OdbcCommand
        READ_KABPOSS.Parameters.Clear()
        Try
            ' Each branch assigns a fresh DataTable to dtKABPOS before filling it, so rows from an
            ' earlier read never mix with the new result.
            If P_SORT = "FEST" Then
                With READ_KABPOSS
                    .Connection = cnnPGMKAIBS
                    ' FEST keeps rows whose EP_ZIEL is not 0. Parameter order must follow the
                    ' placeholders: FIRMA, PROJEKT, OZ, KZ_STUFE, EP_ZIEL.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL <> ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    ' The boolean parameter is added at the position of the KZ_STUFE placeholder,
                    ' so this call must stay between the OZ and EP_ZIEL parameters.
                    DBZugriff.MacheCmdParameterBool(READ_KABPOSS, "KZ_STUFE", False)
                    .Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = READ_KABPOSS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' On an empty result the message is shown and the method returns before HITS,
                ' ANZ_OZ and L_PB_ANZ are updated, so they keep the counts from the previous read.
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            ElseIf P_SORT = "NEGATIV" Then
                With READ_KABPOSS
                    .Connection = cnnPGMKAIBS
                    ' The parentheses keep the OR inside the other conditions. A row qualifies
                    ' when either EP_KAL or EP_ZIEL is below 0, for example EP_KAL 12.50 with
                    ' EP_ZIEL -3.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND (EP_KAL < ? OR EP_ZIEL < ?) ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(READ_KABPOSS, "KZ_STUFE", False)
                    .Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0
                    .Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = READ_KABPOSS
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
                    Exit Sub
                End If
            ElseIf P_SORT = "UMSATZ" Then
                With READ_KABPOSS
                    .Connection = cnnPGMKAIBS
                    ' UMSATZ, EP and LVMENGE do not filter further, they only sort descending.
                    ' They have no empty-result message, so zero rows fall through and set HITS
                    ' and ANZ_OZ to 0.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY GP_KAL DESC"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(READ_KABPOSS, "KZ_STUFE", False)
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = READ_KABPOSS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            ElseIf P_SORT = "EP" Then
                With READ_KABPOSS
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY EP_KAL DESC"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(READ_KABPOSS, "KZ_STUFE", False)
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = READ_KABPOSS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            ElseIf P_SORT = "LVMENGE" Then
                With READ_KABPOSS
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY LV_MENGE DESC"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(READ_KABPOSS, "KZ_STUFE", False)
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = READ_KABPOSS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            ElseIf P_SORT = "TEXTSUCHE" Then
                With READ_KABPOSS
                    .Connection = cnnPGMKAIBS
                    ' Matching is case-insensitive because both sides are lowercased. For example,
                    ' input "Beton" becomes "%beton%" and matches a TEXT of "Stahlbeton C25/30".
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND LOWER(TEXT) LIKE ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(READ_KABPOSS, "KZ_STUFE", False)
                    ' The user's text is wrapped in % without escaping, so any % or _ typed into
                    ' tsm_TEXT also acts as a LIKE wildcard.
                    .Parameters.Add("TEXT", OdbcType.Char).Value = "%" & tsm_TEXT.Text.ToLower & "%"
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = READ_KABPOSS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    ' The message shows the text as typed, not in its lowercased form.
                    PutItemID(ASKText, "T0", "Keine Positionen mit dem Text '" & tsm_TEXT.Text & "' gefunden")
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
                    Exit Sub
                End If
            ElseIf P_SORT = "WVL" Then
                With READ_KABPOSS
                    .Connection = cnnPGMKAIBS
                    ' WVL keeps rows with KZ_KAL True. Two boolean parameters follow OZ, in the
                    ' same order as the KZ_STUFE and KZ_KAL placeholders.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND KZ_KAL = ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    DBZugriff.MacheCmdParameterBool(READ_KABPOSS, "KZ_STUFE", False)
                    DBZugriff.MacheCmdParameterBool(READ_KABPOSS, "KZ_KAL", True)
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = READ_KABPOSS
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
                    Exit Sub
                End If
            Else
                With READ_KABPOSS
                    .Connection = cnnPGMKAIBS
                    ' The default query has no KZ_STUFE filter, so it returns all rows above the
                    ' OZ bound. On an empty result it sets HITS to 0 and returns silently, leaving
                    ' ANZ_OZ and L_PB_ANZ unchanged.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = READ_KABPOSS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                If dtKABPOS.Rows.Count = 0 Then
                    HITS = 0
                    Exit Sub
                End If
            End If
            ' Reached by every branch that did not exit early. It publishes the row count to HITS,
            ' to the ANZ_OZ field and, through L_PB_ANZ with "EIN", as an integer.
            HITS = dtKABPOS.Rows.Count
            ANZ_OZ.Value = HITS
            L_PB_ANZ("EIN", CInt(HITS))

        Catch ex As Exception
            ' Any failure while building or filling the query is reported through Fehlermeldung
            ' with the current stack trace. HITS and ANZ_OZ are not updated in that case.
            Dim FICO As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            ' Disposes the command on every exit path, including each early Exit Sub after an
            ' empty-result message.
            If Not READ_KABPOSS Is Nothing Then READ_KABPOSS.Dispose()
        End Try

    End Sub


End Class
