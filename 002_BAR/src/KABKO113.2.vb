' Copies cost data between two top-level Los/Titel stages of a project. The user marks exactly two
' top-level rows in the QUANZ grid: the first in grid order is the source and the second is the
' target. After checking the marks and asking for confirmation, L_KOAB_ST reads every non-stage
' KABPOS row whose OZ falls under the source stage, rewrites each OZ so its top stage becomes the
' target, and hands both OZs to L_OZ_KOPIEREN wherever that target position exists. OZ strings are
' split into, and rebuilt from, the shared BAR_Global stage fields by KAS113_LSHIFT and
' KAS113_RSHIFT, so every such call overwrites that shared state. Each outcome is logged to an
' in-memory table, which is then written to a per-user text file and opened in Notepad.
Imports System.Math
Imports GL
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.DatenbankZugriff
Imports Infragistics.Win.UltraWinGrid
Imports BAR.KAS113


Partial Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm




#Region "LOS/TITEL-STUFEN ABGLEICHEN"
    ''' <summary>
    ''' Every message uses the same steps. ASKText is cleared, text lines T0–T5, buttons B0–B5 and
    ''' the icon key BI are written with UFModule.PutItemID, DollarStatus is reset to 0 and ASK is
    ''' called. Unused slots are set explicitly to empty strings. Only the confirmation dialog has a
    ''' second button, and only its result is read afterwards.
    ''' </summary>
    Private Sub L_KOAB_ST()

        ' ASKText is cleared here and before every later dialog, so entries left from a previous
        ' ASK call never carry over into the next one.
        BAR_Global.ASKText = ""

        ' G_OZST1 is the last level tested in the level cascades further down. When it is zero, no
        ' stage level exists at all, so there is nothing to align and only the warning is shown.
        If BAR_Global.G_OZST1 = 0 Then
            'Es existieren keine Stufen [Los/Titel]
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Kein Abgleich möglich, weil keine Stufen [Los/Titel] existieren!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

            UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            ASK()
        Else

        'Den Gültigkeitsbereich der Stufe bestimmen
        'Welche Stufen sind markiert ?
        Dim D1 As String
        Dim D2 As String
        Dim ANZ As Integer

        ' D1 and D2 receive the display OZ (DROZ) of the first and second marked rows in grid
        ' order. Which stage is source and which is target therefore depends only on row order,
        ' not on the order in which the user ticked them.
        D1 = ""
        D2 = ""
        ANZ = 0

        ' Counting continues past two marks so that three or more can be rejected. An exception
        ' while reading a cell ends the scan early, and the count reached so far is used.
        For Each ROW As UltraGridRow In QUANZ.Rows
            Try
                ' A MARK value that cannot be compared with True raises an exception, which the
                ' Catch below turns into the end of the scan.
                If ROW.Cells("MARK").Value = True Then
                    ANZ = ANZ + 1
                    ' Marks after the second still raise ANZ but no longer change D1 or D2.
                    If ANZ = 1 Then D1 = ROW.Cells("DROZ").Value
                    If ANZ = 2 Then D2 = ROW.Cells("DROZ").Value
                End If
            Catch ex As Exception
                Exit For
            End Try
        Next

        ' The rejection branches cover 0, 1 and more than 2 marks, so only exactly 2 marked rows
        ' reach the Else branch that does the work.
        If ANZ = 0 Then
            'Keine Stufen markiert
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben weder die Quell- noch die Zielstufe definiert!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

            UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            ASK()

        ElseIf ANZ = 1 Then
            'Es muß zwei Stufen geben [zum Abgleich]
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben die Zielstufe nicht definiert!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

            UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            ASK()

        ElseIf ANZ > 2 Then

            'Es wurden zuviele Stufen markiert
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben zuviele Stufen definiert!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

            UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            ASK()
        Else

            'Es wurden zwei Stufen markiert
            Dim ANZP1 As Integer
            ' ANZP1 and ANZP2 count the dots in D1 and D2; a dot shows that a display OZ lies
            ' below the top stage. Example: "01" gives 0 and passes, while "01.02" gives 1 and
            ' triggers the hierarchy warning.
            Dim ANZP2 As Integer

            ANZP1 = 0

            For I As Integer = 0 To D1.Length - 1
                Dim A As String = D1.Substring(I, 1)
                If A = "." Then
                    ANZP1 = ANZP1 + 1
                End If
            Next

            ANZP2 = 0

            For I As Integer = 0 To D2.Length - 1
                Dim A As String = D2.Substring(I, 1)
                If A = "." Then
                    ANZP2 = ANZP2 + 1
                End If
            Next

            ' One stage with a dot is enough to reject the pair, because the rewrite in the loop
            ' below replaces only the top stage part of each OZ.
            If ANZP1 > 0 Or ANZP2 > 0 Then

                'Es müssen die obersten Stufen selektiert werden
                BAR_Global.ASKText = ""
                UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die markierten Stufen müßen in der höchsten Hierarchie liegen!")
                UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

                UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

                UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                ASK()
            Else
                'Soll der Kostenabgleich gestartet werden ?
                BAR_Global.ASKText = ""
                ' Naming source and target in the question lets the user see the direction that
                ' the grid row order decided.
                UFModule.PutItemID(BAR_Global.ASKText, "T0", "Kostenabgleich der Stufe: '" & D1 & "' [=Quelle]")
                UFModule.PutItemID(BAR_Global.ASKText, "T1", "mit der Stufe '" & D2 & "' [=Ziel].")
                UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

                UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
                UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

                UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                BAR_Global.DollarStatus = 0
                ASK()

                ' The copy runs for any dialog result except 2. Because DollarStatus was reset to
                ' 0 before ASK, a dialog that leaves it unchanged also proceeds.
                If BAR_Global.DollarStatus <> 2 Then

                    'Es werden die Teilleistungen der Quelle-Stufe in die
                    'Zielstufe kopiert.

                    'Quelle bestimmen
                    ANZ = 0
                    ' The grid is scanned again because the query needs the key OZ from the OZ__
                    ' column, while D1 and D2 hold the display form. D3 takes the OZ__ of the
                    ' first marked row, which is the same row that supplied D1.
                    Dim D3 As String
                    D3 = ""

                    For Each ROW As UltraGridRow In QUANZ.Rows
                        Try
                            If ROW.Cells("MARK").Value = True Then
                                ANZ = ANZ + 1
                                ' Only the first marked row is read here; the target's OZ__ is
                                ' never needed, since the target is inserted later as the display
                                ' value D2.
                                If ANZ = 1 Then D3 = ROW.Cells("OZ__").Value
                            End If
                        Catch ex As Exception
                            Exit For
                        End Try
                    Next

                    '.. Suchbereich bestimmen. Um die zu kopierenden Positionen herauszufinden
                    'Start-OZ und Ende-OZ übergeben.

                    Dim D3A As String = D3
                    ' D3A is the lower bound and D3E the upper bound of an OZ range covering every
                    ' position under the source stage.
                    Dim D3E As String = ""
                    ' Splitting D3A fills the shared G_OZST* and G_ST* fields. Those fields, not
                    ' D3A, feed the upper bound built below.
                    KAS113_LSHIFT(D3A, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1,
                                  BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3,
                                  BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)

                    ' The position part and every empty stage below the top one are set to all
                    ' nines, so the rebuilt upper bound sorts after any real OZ under the source.
                    ' Example with three levels (G_OZST3 > 0): ST3 keeps the source stage, ST2 and
                    ' ST1 become "999", and POS becomes "99999999".
                    BAR_Global.G_POS = "99999999"

                    ' The cascade picks the highest level with a non-zero G_OZST value. That
                    ' level's stage field keeps the source stage, only the empty levels below it
                    ' are padded, and levels above it are left as the split set them.
                    If BAR_Global.G_OZST5 > 0 Then
                        If BAR_Global.G_ST4 = "" Then BAR_Global.G_ST4 = "999"
                        If BAR_Global.G_ST3 = "" Then BAR_Global.G_ST3 = "999"
                        If BAR_Global.G_ST2 = "" Then BAR_Global.G_ST2 = "999"
                        If BAR_Global.G_ST1 = "" Then BAR_Global.G_ST1 = "999"
                    ElseIf BAR_Global.G_OZST4 > 0 Then
                        If BAR_Global.G_ST3 = "" Then BAR_Global.G_ST3 = "999"
                        If BAR_Global.G_ST2 = "" Then BAR_Global.G_ST2 = "999"
                        If BAR_Global.G_ST1 = "" Then BAR_Global.G_ST1 = "999"
                    ElseIf BAR_Global.G_OZST3 > 0 Then
                        If BAR_Global.G_ST2 = "" Then BAR_Global.G_ST2 = "999"
                        If BAR_Global.G_ST1 = "" Then BAR_Global.G_ST1 = "999"
                    ElseIf BAR_Global.G_OZST2 > 0 Then
                        If BAR_Global.G_ST1 = "" Then BAR_Global.G_ST1 = "999"
                    ElseIf BAR_Global.G_OZST1 > 0 Then
                    End If
                    ' RSHIFT assembles D3E from the stage and position parts. The index part is
                    ' passed empty here, whereas the rebuild inside the loop includes G_IND.
                    KAS113_RSHIFT(D3E, "",
                                  BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2,
                                  BAR_Global.G_ST1, BAR_Global.G_POS, "")

                    ' Trailing colons and spaces are stripped from the lower bound so that the >=
                    ' comparison starts at the bare source stage.
                    D3A = D3A.TrimEnd(New Char() {CChar(":"), CChar(" ")})

                    Dim cmdKABPOS As New System.Data.Odbc.OdbcCommand
                    cmdKABPOS.Parameters.Clear()

                    Try
                        With cmdKABPOS
                            .Connection = cnnPGMKAIBS
                            ' The placeholders are positional ? markers, so the order of the Add
                            ' calls must match FIRMA, PROJEKT, lower OZ, upper OZ, KZ_STUFE. The
                            ' repeated name "OZ" does no harm because ODBC text commands bind
                            ' parameters by position.
                            .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ? ORDER BY OZ"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = QProjekt
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D3A
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D3E
                            ' This last parameter limits the result to rows whose KZ_STUFE flag is
                            ' false, so stage rows themselves are not processed. ORDER BY OZ makes
                            ' the protocol follow OZ order.
                            DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)

                            .CommandType = CommandType.Text
                        End With
                        'Adapter und Tabelle buellen 
                        daKABPOS.SelectCommand = cmdKABPOS
                        ' dtKABPOS is a form-level table that is replaced on each run and drives
                        ' the loop below.
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                        ' An empty range ends the method right after the message, before the
                        ' protocol table exists, so no protocol file is written.
                        If dtKABPOS.Rows.Count = 0 Then

                            BAR_Global.ASKText = ""
                            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine Positionen im Bereich gefunden!")
                            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

                            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

                            UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                            BAR_Global.DollarStatus = 0
                            ASK()
                            ' The wait cursor and ScrollenAktiv have not been set yet at this
                            ' point, so leaving early needs no cleanup.
                            Exit Sub
                        End If
                    Catch ex As Exception
                        ' A database error is reported through Fehlermeldung and the method
                        ' returns. Finally still disposes the command.
                        Dim neuerFehler As New Fehlermeldung(New StackTrace(), ex, False, "")
                        Exit Sub
                    Finally
                        If (Not IsNothing(cmdKABPOS)) Then
                            cmdKABPOS.Dispose()
                        End If
                    End Try

                    'PROTOKOLL ERSTELLEN
                    dtPROTO = New DataTable("PROTO")
                    ' dtPROTO collects one line per processed KABPOS row and is written to disk
                    ' only after the loop.
                    dtPROTO.Columns.Add("TEXT", GetType(String))

                    ' The status text and Refresh make the message visible before the loop keeps
                    ' the form busy.
                    iBS_SetStatusText("Kostenabgleich aktiv...")
                    Me.Refresh()

                    ' ScrollenAktiv and the wait cursor stay set for the whole loop and are reset
                    ' only after the summary dialog returns.
                    BAR_Global.ScrollenAktiv = True

                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    'Schleifen-Durchlauf der KABPOS beginnt
                    Dim ZSZIEL As String = ""  'ZielOZ für die Positions bzw. Stufensuche
                    ' ZSQUEL starts as the source OZ but is overwritten with the rebuilt target OZ
                    ' before the lookup, so from there on it holds the target.
                    Dim ZSQUEL As String = ""  'Quell OZ für die Positions bzw. Stufensuche
                    Dim ZOZ__ As String = ""  'Anzeige von OZ und der neuen Stufenbez.
                    Dim ZSTXT As String = ""   'ausgelesener Bezeichnungsteil der Quelle (G_DROZ)
                    Dim ANZGEF As Integer = 0  'Anzahl gefundene Positionen
                    Dim ANZABG As Integer = 0  'Anzahl abgeglichene Positionen
                    Dim LE_NR As Integer = 0   'Anzahl nicht existierender OZ's

                    ' ANZ is reused as the row index; its earlier value as the mark counter is no
                    ' longer needed.
                    For ANZ = 0 To dtKABPOS.Rows.Count - 1
                        ZOZ__ = CStr(dtKABPOS.Rows(ANZ).Item("OZ"))    'Stufe und Bezeichnung der Kalkulationsposition
                        ZSQUEL = CStr(dtKABPOS.Rows(ANZ).Item("OZ"))   'OZ-Quelle
                        ' The split fills the shared stage fields from this row's OZ, and ZSTXT
                        ' receives the source display text used in every log line for the row.
                        KAS113_LSHIFT(ZOZ__, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2,
                                      BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5,
                                      BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS,
                                      BAR_Global.G_IND, ZSTXT) 'Stufe/Position mit Stufentext
                        'die StufenOZ umschreiben auf die Stufe2
                        If BAR_Global.G_OZST5 > 0 Then
                            ' Only the highest configured stage is replaced by D2, matching the
                            ' cascade that built the range. The lower stages, position and index
                            ' from the split stay as they are, so the target OZ differs from the
                            ' source only in its top stage. Example: a position under source "01"
                            ' is looked up under "03" when D2 is "03", with the same lower parts.
                            BAR_Global.G_ST5 = D2
                        ElseIf BAR_Global.G_OZST4 > 0 Then
                            BAR_Global.G_ST4 = D2
                        ElseIf BAR_Global.G_OZST3 > 0 Then
                            BAR_Global.G_ST3 = D2
                        ElseIf BAR_Global.G_OZST2 > 0 Then
                            BAR_Global.G_ST2 = D2
                        ElseIf BAR_Global.G_OZST1 > 0 Then
                            BAR_Global.G_ST1 = D2
                        End If

                        ' Because G_IND is included here, the target must also match the source
                        ' position's index.
                        KAS113_RSHIFT(ZSQUEL, "", BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2,
                                      BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND)
                        'gefundene abgeglichene Position suchen
                        Dim cmdKABPO1 As New System.Data.Odbc.OdbcCommand
                        ' An error for one position gets a log line but no count, and the loop
                        ' carries on.
                        Try
                            With cmdKABPO1
                                .Connection = cnnPGMKAIBS
                                .Parameters.Clear()

                                ' This is an exact OZ lookup with no KZ_STUFE filter, so any row
                                ' with the rebuilt OZ counts as an existing target.
                                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = QProjekt
                                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ZSQUEL

                                .CommandType = CommandType.Text
                            End With
                            'Adapter und Tabelle buellen 
                            daKABPO1.SelectCommand = cmdKABPO1
                            dtKABPO1 = New DataTable
                            daKABPO1.Fill(dtKABPO1)
                            ' A missing target is logged with the target display text and counted
                            ' in LE_NR, and nothing is copied for that row.
                            If dtKABPO1.Rows.Count = 0 Then
                                ' This split only produces the display text ZSZIEL. It overwrites
                                ' the shared stage fields again, which the next iteration replaces
                                ' with its own split at the top of the loop.
                                KAS113_LSHIFT(ZSQUEL, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2,
                                              BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5,
                                              BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1,
                                              BAR_Global.G_POS, BAR_Global.G_IND, ZSZIEL)
                                'Protkollbeleg erstellen
                                drPROTO = dtPROTO.NewRow
                                drPROTO("TEXT") = ZSZIEL & "-->Die Zielposition existiert nicht [Quelle=" & ZSTXT & "]"
                                dtPROTO.Rows.Add(drPROTO)

                                LE_NR = LE_NR + 1

                            Else
                                'TL-Kopieren...
                                L_OZ_KOPIEREN(ZOZ__, ZSQUEL, ANZGEF)

                                'Pruefen ob Teilleistungen enthalten sind; wenn nicht--> dann eine Meldung ausgeben.
                                If ANZGEF = 0 Then
                                    'Protkollbeleg erstellen
                                    drPROTO = dtPROTO.NewRow
                                    ' ANZGEF is read after the L_OZ_KOPIEREN call, which receives
                                    ' the source OZ, the target OZ and ANZGEF. A value of 0 logs
                                    ' the row as having no Teilleistungen.
                                    drPROTO("TEXT") = ZSTXT & "-->Die Quellposition enthält keine Teilleistungen"
                                    dtPROTO.Rows.Add(drPROTO)

                                    ' LE_NR thus adds up missing targets and empty sources, and
                                    ' the final message shows this combined number.
                                    LE_NR = LE_NR + 1
                                Else
                                    ' The target OZ is split once more only to get ZSZIEL for the
                                    ' success line.
                                    KAS113_LSHIFT(ZSQUEL, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2,
                                                  BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5,
                                                  BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS,
                                                  BAR_Global.G_IND, ZSZIEL)
                                    'Protkollbeleg erstellen
                                    drPROTO = dtPROTO.NewRow
                                    drPROTO("TEXT") = ZSZIEL & "-->Die Position wurde abgeglichen [Quelle=" & ZSTXT & "]"
                                    dtPROTO.Rows.Add(drPROTO)

                                    ' Only this branch raises ANZABG, which later also decides
                                    ' whether KABZG220 is opened.
                                    ANZABG = ANZABG + 1 'Anzahl betroffener Positionen gesamt
                                End If
                            End If
                        Catch ex As Exception
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = ZSTXT & "-->Fehler beim Abgleich: " & ex.Message
                            dtPROTO.Rows.Add(drPROTO)
                        Finally
                            If (Not IsNothing(cmdKABPO1)) Then
                                cmdKABPO1.Dispose()
                            End If
                        End Try
                    Next ANZ

                    'Zum Abschluß wird eine MSG ausgegeben
                    BAR_Global.ASKText = ""
                    ' Rows that failed with an exception appear in neither count. Example: 10 rows
                    ' read, 7 aligned, 2 without target, 1 error gives a summary of 7 and 2.
                    UFModule.PutItemID(BAR_Global.ASKText, "T0", "'" & ANZABG & "' Positionen wurden abgeglichen.")
                    UFModule.PutItemID(BAR_Global.ASKText, "T1", "'" & LE_NR & "' Positionen wurden nicht gefunden.")
                    UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

                    UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

                    UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    ASK()

                    BAR_Global.ScrollenAktiv = False

                    System.Windows.Forms.Cursor.Current = Cursors.Default

                    'Protokoll-Datei erstellen...
                    Dim TMPFILE1 As String = BAR_Global.TMPDIR & "\Protokoll_Kostenabgleich_Stufen" & CStr(AppVar.BENUTZER) & ".txt"
                    ' The file name contains the user number, so each user has a single protocol
                    ' file, and File.CreateText overwrites that user's earlier one.
                    Dim MyWriter As System.IO.StreamWriter = System.IO.File.CreateText(TMPFILE1)

                    ' A header with time, user name and project comes before the log lines, which
                    ' are written in dtPROTO order, that is, query OZ order.
                    MyWriter.Write("Protokoll Kostenabgleich: " & CStr(System.DateTime.Now) & " von: " & AppVar.BENUTZERNAME & vbNewLine)
                    MyWriter.Write("Projekt: " & CStr(GLModule.iBSStr(QProjekt)).Trim & vbNewLine & vbNewLine)

                    For Each ROWPROTO As DataRow In dtPROTO.Rows
                        MyWriter.Write(ROWPROTO("TEXT") & vbNewLine)
                    Next
                    MyWriter.Close()

                    ' Process.Start does not wait for Notepad, so the dialog below can open while
                    ' the protocol is still being read.
                    Call Process.Start("notepad.exe", TMPFILE1)
                    ' The follow-up form KABZG220 opens as a dialog only when at least one
                    ' position was aligned.
                    If ANZABG > 0 Then
                        Dim KABZG As New KABZG220
                        KABZG.ShowInTaskbar = False
                        Try
                            ' The form is disabled while the dialog is open, and Finally
                            ' re-enables it even when ShowDialog throws and the method exits
                            ' through the Catch.
                            Me.Enabled = False
                            KABZG.ShowDialog()
                            KABZG.Dispose()
                        Catch ex As Exception
                            Dim neuerFehler As New Fehlermeldung(New StackTrace(), ex, False, "")
                            Exit Sub
                        Finally
                            Me.Enabled = True
                        End Try
                    End If

                End If

            End If

        End If

        End If

    End Sub
#End Region

End Class
