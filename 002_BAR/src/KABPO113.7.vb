' Loads the position rows (KABPOS) of the current firm and project into dtKABPOS through the
' shared adapter daKABPOS. Each pass runs one query chosen from the form's state: a stage range
' (tsm_NAKT), an explicit OZ range (CB_ERMO), one of the P_SORT filters or sortings, stage rows
' only (tsm_NUSTU), or the general list shaped by P_TREE and tsm_KEIHT. The row count goes to HITS
' and ANZ_OZ. The range and stage-only paths also pass the count to L_PB_ANZ and return at once.
' The P_SORT and general paths instead end by checking the first position against the OZ mask,
' which can open the mask editor.
Imports System.Diagnostics
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABPO113
    Inherits iBSForm

    ' ---------------------Variablefinition-------------------------------------------------

    ' -----------------------DB Zugriff -------------------------------

    ' ------------------------weitere   --------------------------------------------------------------------------------

    Private Sub L_OZ_LESEN()

        ' The status text is set and the form repainted before the query, because the loading
        ' below blocks the UI thread until Fill returns.
        Me.iBS_SetStatusText("Einlesen der Positionen aktiv...")
        Me.Refresh()
' Target of the retry from the text search; jumping here creates a fresh command, because c_KABPOS
' is declared below this label.
NEU:

        Cursor.Current = Cursors.WaitCursor


        ' Each branch sets this command's connection, SQL and parameters from scratch, hands it to
        ' daKABPOS and replaces dtKABPOS with a new table.
        Dim c_KABPOS As New Odbc.OdbcCommand
        c_KABPOS.Parameters.Clear()

        ' The stage range mode is checked before every other mode, but only while StartMerker is
        ' False.
        If tsm_NAKT.Checked = True And StartMerker = False Then

            Dim lOz$ = ""
            Dim hOZ$ = ""
            Dim d1$ = ""
            ' Both bounds are built from the same stage values H_ST5..H_ST1 and differ only in the
            ' position argument, empty for the lower bound and "99999999" for the upper one. OZ >
            ' lOz AND OZ <= hOZ then takes the OZ strings lying between them.
            KAS113.KAS113_RSHIFT(lOz, d1, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, "", "")
            ' d1 is emptied so that the second call starts from the same value as the first.
            d1 = ""
            KAS113.KAS113_RSHIFT(hOZ, d1, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, "99999999", "")

            Try
                c_KABPOS.Connection = cnnPGMKAIBS
                c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND OZ <= ? AND KZ_STUFE = ? ORDER BY OZ"

                ' FIRMA and PROJEKT scope every query in this method to the current firm and
                ' project.
                c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' ODBC binds "?" placeholders by position, not by name, so two parameters may both
                ' be named OZ. What matters is that they are added as lower bound, then upper
                ' bound, matching the SQL.
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = lOz
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = hOZ
                ' This parameter is added last because the KZ_STUFE placeholder comes last in the
                ' SQL; False leaves stage rows out.
                GL.DBZugriff.MacheCmdParameterBool(c_KABPOS, "KZ_STUFE", False)

                c_KABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = c_KABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                ' An empty result returns without touching HITS or ANZ_OZ, so they keep their
                ' previous values.
                If dtKABPOS.Rows.Count = 0 Then
                    Exit Sub
                End If


            Catch ex As Exception
                ' Errors are reported through GL.Fehlermeldung, and the method returns with HITS
                ' and ANZ_OZ unchanged.
                Dim FehlerMeldung As New GL.Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

            ' The range paths pass the count to L_PB_ANZ and return before the OZ mask check
            ' below.
            HITS = dtKABPOS.Rows.Count
            ANZ_OZ.Value = HITS
            L_PB_ANZ("EIN", HITS)
            Exit Sub
        End If


        ' The range runs from oz_von to oz_bis, inclusive at both ends and without the KZ_STUFE
        ' filter, so stage rows inside the range are loaded too.
        If CB_ERMO.Checked Then
            Try
                c_KABPOS.Connection = cnnPGMKAIBS
                c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"

                c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = oz_von
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = oz_bis
                c_KABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = c_KABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    Exit Sub
                End If


            Catch ex As Exception
                Dim FehlerMeldung As New GL.Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

            HITS = dtKABPOS.Rows.Count
            ANZ_OZ.Value = HITS
            L_PB_ANZ("EIN", HITS)
            Exit Sub

        End If

        Try
            ' Every P_SORT query keeps only non-stage rows whose OZ sorts after the same fixed
            ' literal; the branches differ only in their extra filter and ORDER BY.
            If P_SORT = "FEST" Then
                c_KABPOS.Connection = cnnPGMKAIBS
                ' Fixed-price view: only rows with a nonzero EP_ZIEL.
                c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL <> ? ORDER BY OZ"

                c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(c_KABPOS, "KZ_STUFE", False)
                c_KABPOS.Parameters.Add("EP_ZIEL", Odbc.OdbcType.Decimal).Value = 0

                c_KABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = c_KABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' An empty result here shows an information dialog with a single OK button and
                ' returns, leaving HITS and ANZ_OZ unchanged.
                If dtKABPOS.Rows.Count = 0 Then
                    ' ASKText is reset and every text slot T0..T5 and button slot B0..B5 is
                    ' written, so nothing from an earlier dialog survives. DollarStatus is zeroed
                    ' so that any value read after ASK comes from this dialog.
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
                    Exit Sub
                End If
            ElseIf P_SORT = "NEGATIV" Then
                c_KABPOS.Connection = cnnPGMKAIBS
                ' Negative-price view: a row qualifies if either EP_KAL or EP_ZIEL is below zero.
                ' The parentheses keep the OR from bypassing the firm, project, OZ and stage
                ' conditions.
                c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND (EP_KAL < ? OR EP_ZIEL < ?) ORDER BY OZ"

                c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(c_KABPOS, "KZ_STUFE", False)
                c_KABPOS.Parameters.Add("EP_KAL", Odbc.OdbcType.Decimal).Value = 0
                c_KABPOS.Parameters.Add("EP_ZIEL", Odbc.OdbcType.Decimal).Value = 0
                c_KABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = c_KABPOS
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
                c_KABPOS.Connection = cnnPGMKAIBS
                ' The three sort views (GP_KAL, EP_KAL and LV_MENGE, each descending) have no
                ' empty-result dialog; an empty table reaches the count below and gives HITS = 0.
                c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY GP_KAL DESC"

                c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(c_KABPOS, "KZ_STUFE", False)

                c_KABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = c_KABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            ElseIf P_SORT = "EP" Then
                c_KABPOS.Connection = cnnPGMKAIBS
                c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY EP_KAL DESC"

                c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(c_KABPOS, "KZ_STUFE", False)

                c_KABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = c_KABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            ElseIf P_SORT = "LVMENGE" Then
                c_KABPOS.Connection = cnnPGMKAIBS
                c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY LV_MENGE DESC"

                c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(c_KABPOS, "KZ_STUFE", False)

                c_KABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = c_KABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            ElseIf P_SORT = "TEXTSUCHE" Then
                c_KABPOS.Connection = cnnPGMKAIBS
                ' Case-insensitive contains search: both the column and the search text are
                ' lowered, and the text is wrapped in % wildcards, so "Beton" becomes "%beton%".
                c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND " _
                        & "LOWER(TEXT) LIKE ? ORDER BY OZ"

                c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(c_KABPOS, "KZ_STUFE", False)
                c_KABPOS.Parameters.Add("TEXT", Odbc.OdbcType.Char).Value = "%" & tsm_TEXT.Text.ToLower() & "%"
                c_KABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = c_KABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen mit dem Text '" & tsm_TEXT.Text & "' gefunden")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Alle Positionen anzeigen")
                    PutItemID(ASKText, "B1", "OK")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()
                    ' DollarStatus 1 clears the search text and restarts at NEU. P_SORT is still
                    ' TEXTSUCHE, so the rerun uses the pattern "%%", which matches every row with
                    ' a non-null TEXT. Leaving the Try through GoTo runs the Finally block, so the
                    ' old command is disposed before the new one is created.
                    If DollarStatus = 1 Then
                        tsm_TEXT.Text = ""
                        GoTo NEU
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf P_SORT = "WVL" Then
                c_KABPOS.Connection = cnnPGMKAIBS
                ' Follow-up view: non-stage rows whose KZ_KAL is true.
                c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND " _
                                    & "KZ_KAL = ? ORDER BY OZ"

                c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(c_KABPOS, "KZ_STUFE", False)
                GL.DBZugriff.MacheCmdParameterBool(c_KABPOS, "KZ_KAL", True)

                c_KABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = c_KABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Wiedervorlagepositionen  gefunden")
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
                ' Stage-only view: loads just rows with KZ_STUFE true, with no OZ lower bound, and
                ' returns like the range paths, skipping the OZ mask check.
                If tsm_NUSTU.Checked Then
                    Try
                        c_KABPOS.Connection = cnnPGMKAIBS
                        c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? ORDER BY OZ"

                        c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        GL.DBZugriff.MacheCmdParameterBool(c_KABPOS, "KZ_STUFE", True)
                        c_KABPOS.CommandType = CommandType.Text

                        daKABPOS.SelectCommand = c_KABPOS
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)

                        If dtKABPOS.Rows.Count = 0 Then
                            Exit Sub
                        End If

                    Catch ex As Exception
                        Dim FehlerMeldung As New GL.Fehlermeldung(New StackTrace, ex)
                        Exit Sub
                    End Try
                    HITS = dtKABPOS.Rows.Count
                    ANZ_OZ.Value = HITS
                    L_PB_ANZ("EIN", HITS)
                    Exit Sub
                End If
                c_KABPOS.Parameters.Clear()
                c_KABPOS.Connection = cnnPGMKAIBS
                ' Two switches give four query shapes: P_TREE adds the OZ lower bound, and
                ' tsm_KEIHT leaves out rows whose POSART is "HT".
                If P_TREE Then
                    If tsm_KEIHT.Checked Then
                        c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND POSART <> ? ORDER BY OZ"
                    Else
                        c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                    End If
                Else
                    If tsm_KEIHT.Checked Then
                        c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND POSART <> ? ORDER BY OZ"
                    Else
                        c_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
                    End If
                End If

                c_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                c_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' Parameters are added conditionally in the order the SQL placeholders appear:
                ' FIRMA and PROJEKT, then OZ only with P_TREE, then POSART only with tsm_KEIHT.
                If P_TREE Then
                    c_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                End If
                If tsm_KEIHT.Checked Then
                    c_KABPOS.Parameters.Add("POSART", Odbc.OdbcType.Char).Value = "HT"
                End If


                c_KABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = c_KABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                ' Unlike the earlier empty exits, this one resets HITS to 0 but leaves ANZ_OZ as
                ' it was.
                If dtKABPOS.Rows.Count = 0 Then
                    HITS = 0
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            ' Execution continues after the error message, so the count and the mask check below
            ' run on whatever dtKABPOS holds at that point.
            Dim FehlerMeldung As New GL.Fehlermeldung(New StackTrace, ex)
        Finally
            ' Finally disposes the command on every exit from the Try, including the Exit Sub
            ' returns and the GoTo retry.
            If Not c_KABPOS Is Nothing Then
                c_KABPOS.Dispose()
                c_KABPOS = Nothing
            End If
        End Try
        ' Only the P_SORT and general paths reach this point; they set ANZ_OZ but do not call
        ' L_PB_ANZ.
        HITS = dtKABPOS.Rows.Count
        ANZ_OZ.Value = HITS

        Me.iBS_SetStatusText("Prüfen der OZ Maske aktiv...")
        Me.Refresh()

        ' In practice only one row is checked. Rows whose split gives an empty G_POS are skipped,
        ' and the first row with a position part ends the loop either way, after at most one
        ' dialog.
        For i As Integer = 0 To dtKABPOS.Rows.Count - 1

            ' The split of the row's OZ fills the shared G_ fields. The code treats
            ' G_OZST5..G_OZST1 = 0 as a level missing from the OZ mask, and a non-empty
            ' G_ST5..G_ST1 as a level used in this OZ.
            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            If G_POS <> "" Then
                Dim S As String = ""
                ' The checks run from level 5 down to level 1, and each hit overwrites S, so the
                ' message names the lowest-numbered missing level. If levels 4 and 2 are used but
                ' both are 0 in the mask, S ends with the level 2 text.
                If G_ST5 <> "" And G_OZST5 = 0 Then
                    S = "Bei den Positionen existiert eine Stufe 5 (" & G_ST5 & "), diese ist aber nicht in der vorhandenen OZ Maske definiert!"
                End If
                If G_ST4 <> "" And G_OZST4 = 0 Then
                    S = "Bei den Positionen existiert eine Stufe 4 (" & G_ST4 & "), diese ist aber nicht in der vorhandenen OZ Maske definiert!"
                End If
                If G_ST3 <> "" And G_OZST3 = 0 Then
                    S = "Bei den Positionen existiert eine Stufe 3 (" & G_ST3 & "), diese ist aber nicht in der vorhandenen OZ Maske definiert!"
                End If
                If G_ST2 <> "" And G_OZST2 = 0 Then
                    S = "Bei den Positionen existiert eine Stufe 2 (" & G_ST2 & "), diese ist aber nicht in der vorhandenen OZ Maske definiert!"
                End If
                If G_ST1 <> "" And G_OZST1 = 0 Then
                    S = "Bei den Positionen existiert eine Stufe 1 (" & G_ST1 & "), diese ist aber nicht in der vorhandenen OZ Maske definiert!"
                End If
                ' When the first position fits the mask, the loop stops without showing a dialog.
                If S = "" Then
                    Exit For
                End If
                ASKText = ""
                PutItemID(ASKText, "T0", S)
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "OZ Maske bearbeiten")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                ' DollarStatus 2 opens the mask editor by clicking tsm_KABOZ111; the dialog offers
                ' "OZ Maske bearbeiten" as its second button.
                If DollarStatus = 2 Then
                    tsm_KABOZ111.PerformClick()
                End If

                Exit For

            End If

        Next

        ' The final status text and repaint come after the check, whether or not a dialog was
        ' shown.
        Me.iBS_SetStatusText("Prüfen Ende")
        Me.Refresh()

    End Sub

End Class
