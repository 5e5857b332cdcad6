' Copies one sheet marked in the grid BLANZ from project PROJEKT_REF to project PROJEKT_NR under
' the sheet number in BNR_NEU; within one project it can rename the sheet instead. The header row
' lives in KABMEK and the entry rows in KABMED. Both are cloned with new project and sheet values.
' Entries get fresh addresses counted on from the highest address in the target project, unless
' the user keeps the originals. Dialogs are built into ASKText with PutItemID and shown by ASK,
' and the code branches on DollarStatus afterwards, so it is reset to 0 before each one.
Imports GL

Partial Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Entry point for the F3 copy. It takes no arguments and reads all inputs from form state: the
    ''' MAR check boxes in BLANZ, BNR_NEU, PROJEKT_REF as source project and PROJEKT_NR as target
    ''' project. Exits before the rename or copy steps write nothing to the database.
    ''' </summary>
    Private Sub L_BL_F3()
        Dim Blatt_Quelle As String = ""              'Quellblattnummer
        ' ZBlatt is the target sheet number. When BNR_NEU is empty, it is replaced by the source
        ' number further down.
        Dim ZBlatt As String = (BNR_NEU.Value)          'z.B. 0001A4 (oder manuell vorbelegt)
        ASKText = ""

        ' K only needs to tell zero, one or several marked rows apart. The zero case falls through
        ' to the empty-source check below.
        Dim K As Integer = 0                        'Zählt Quellblätter

        For Each Reihe As Infragistics.Win.UltraWinGrid.UltraGridRow In BLANZ.Rows
            '----------------------
            If Reihe.Cells("MAR").Value = True Then
                K = K + 1
            End If
        Next
        ' For example, two rows with MAR checked give K = 2, which shows the warning and leaves
        ' without touching the database.
        If K > 1 Then               'aber nur 1 Quellblatt wird unterstützt
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben zu viele Aufmaßblätter markiert!")
            PutItemID(ASKText, "T1", "Markieren Sie bitte nur 'genau' ein Aufmaßblatt.")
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
            BLANZ.Focus()
            Exit Sub
        End If

        ' The second pass takes BNR from the first marked row in grid order. The count check above
        ' ensures it is the only marked one.
        For Each Reihe As Infragistics.Win.UltraWinGrid.UltraGridRow In BLANZ.Rows
            '----------------------
            If Reihe.Cells("MAR").Value = True Then
                Blatt_Quelle = Reihe.Cells("BNR").Value
                Exit For          'erstes markiertes Quellblatt des GRID
            End If
        Next
        ' Reached when no row is marked (K = 0), and also when the marked row's BNR is empty.
        If Blatt_Quelle = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Kein markiertes Aufmaßblatt gefunden!?")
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
            BLANZ.Focus()
            Exit Sub
        End If
        ' Defaulting the target to the source number keeps the field filled. Within the same
        ' project this default is rejected by the next check, so it only goes through as a copy
        ' into a different project under the same sheet number.
        If ZBlatt = "" Then
            ZBlatt = Blatt_Quelle
            BNR_NEU.Value = Blatt_Quelle
        End If

        ' The same sheet number is allowed across projects, e.g. sheet 0001A4 from one project to
        ' 0001A4 in another, but not within one project.
        If ZBlatt = Blatt_Quelle And PROJEKT_NR = PROJEKT_REF Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Quell- und Zielblatt dürfen innerhalb desselben Projektes nicht identisch sein!")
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
            BNR_NEU.Focus()
            Exit Sub
        End If


        ' Looks for the target sheet header in the target project. A hit only produces a notice;
        ' the method still goes on to copy.
        Dim cmdKABMEK As New Odbc.OdbcCommand()
        Try
            With cmdKABMEK
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                'Suche nach evtl doppeltem Zielblatt
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ?  AND BLATT = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = ZBlatt
                .CommandType = CommandType.Text
                daKABMEK.SelectCommand = cmdKABMEK
                ' Clear before Fill so that rows from an earlier lookup in this shared table do
                ' not count as a hit.
                dtKABMEK.Clear()
                daKABMEK.Fill(dtKABMEK)
                If dtKABMEK.Rows.Count > 0 Then             'Evtl. vorhandner Queland. nicht berücksichtigt
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Hinweis: Das Zielaufmaßblatt '" & ZBlatt & "' ist bereits im Projekt '" & PROJEKT_NR & "' vorhanden!")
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
                    'KEIN Exit!!!
                End If
            End With
        Catch ex As Exception
            ' Lookup failures are shown and logged through Fehlermeldung. The method then
            ' continues without the existing-sheet notice.
            MessageBox.Show("Exception 1!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Dim stack As New StackTrace()
            Dim ObjFehler As New Fehlermeldung(stack, ex, False)
        Finally
            If Not cmdKABMEK Is Nothing Then cmdKABMEK.Dispose()
        End Try

        ' Derives the first target address from the entries already stored in the target project,
        ' across all its sheets.
        Dim comm_KABMED As New Odbc.OdbcCommand()
        'Komplette neue Liste aller Adressen und Ziel Adresse festlegen!
        comm_KABMED.Parameters.Clear()
        Try
            With comm_KABMED
                .Connection = cnnPGMKAIBS
                'Zieladr.ist jetzt kleinste = letzte Adresse aus KABMED des Projektes!
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE DESC"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
                daKABMEA.SelectCommand = comm_KABMED
                dtKABMEA = New DataTable
                daKABMEA.Fill(dtKABMEA)
                ' A project without entries starts at the fixed address 0001A0, and L_ADR_PLUS is
                ' not called.
                If dtKABMEA.Rows.Count = 0 Then
                    ADRESSE_NEU.Text = "0001A0"
                Else
                    ' L_ADR_PLUS works on ADRESSE_NEU.Text in place, which is why the top address
                    ' is written into the text box before the call. The same pattern is used in
                    ' the copy loop below.
                    ADRESSE_NEU.Text = iBSStr(dtKABMEA.Rows(0)("ADRESSE")).Trim
                    L_ADR_PLUS()         'Zieladresse.+1 Zieladresse wird nächsten Adresse
                End If
            End With

        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim ObjFehler As New Fehlermeldung(stack, ex, False)
            ' A failed address lookup aborts before any dialog or write.
            Exit Sub
        Finally
            If Not comm_KABMED Is Nothing Then comm_KABMED.Dispose()
        End Try
        'ab hier den tatsächlichen KOPIER-ABLAUF starten


        '------------------------------------------------------------------------------------------
        '--------------------NEU  C  O  P  Y--------------------------------
        '------------------------------------------------------------------------------------------

        ZielAdresse = ADRESSE_NEU.Text                                  'ist die erste Adresse in KABMEN.ADRESSE  
        ' ZielVorsatz carries the address assigned to the latest entry with a non-empty ADRNAE. It
        ' stays empty until such an entry is copied, and it feeds ADRVOR below.
        Dim ZielVorsatz As String = ""

        'Erstmal nach Ziel=Quell-Projekt prüfen
        If PROJEKT_NR = PROJEKT_REF Then
            ' Same-project dialog: the first button copies, the second renames the sheet in place,
            ' and the third cancels. The code treats DollarStatus 2 as the second button and any
            ' value above 2 as cancel.
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll das Aufmaßblatt '" & Blatt_Quelle & "' aus dem Projekt '" & PROJEKT_REF & "'")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "in das neue Aufmaßblatt '" & ZBlatt & "' im Projekt '" & PROJEKT_NR & "' kopiert werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Die Zieladresse ist: '" & ZielAdresse & "'!")
            PutItemID(ASKText, "T5", "Die Zielblattnummer ist '" & ZBlatt & "' ")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Verschieben | Umbenennen")
            PutItemID(ASKText, "B2", "Abbruch")

            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' Any value below 2 falls through to the copy after this If block.
            If DollarStatus > 2 Then Exit Sub
            If DollarStatus = 2 Then 'Verschieben
                ' Renaming needs an explicit target number. Here BNR_NEU.Text is checked, not
                ' ZBlatt.
                If BNR_NEU.Text = "" Then
                    'jetzt muss eine neue Blattnummer angegeben werden
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben keine Zielblattnummer eingegeben!")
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
                    BLATT_NEU.Focus()
                    Exit Sub
                End If
                ' Rename path: rewrites BLATT of the source sheet's header in KABMEK, then of its
                ' entries in KABMED, both in PROJEKT_NR. No rows are copied and the addresses stay
                ' unchanged.
                Dim cmdUP As New Odbc.OdbcCommand()
                Try
                    With cmdUP
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        ' Header and entries are updated in separate Try blocks; a failed header
                        ' update leaves the method before the entries are touched.
                        .CommandText = "UPDATE KABMEK SET " & "BLATT = ? " & _
                                       "WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                        ' ODBC "?" markers are positional, so the new BLATT must be added first
                        ' and the old BLATT last, matching the order in the SQL text. The repeated
                        ' parameter name does not matter for binding.
                        .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = (BNR_NEU.Text)
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = Blatt_Quelle
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()
                    End With
                Catch ex As Exception
                    MessageBox.Show("Exception 2!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Finally
                    If Not cmdUP Is Nothing Then cmdUP.Dispose()
                End Try

                Try
                    With cmdUP
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        ' A failure here only shows a message. The header has already been renamed
                        ' at that point, while the entries keep the old sheet number.
                        .CommandText = "UPDATE KABMED SET " & "BLATT = ? " & _
                                       "WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                        .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = (BNR_NEU.Text)
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = Blatt_Quelle
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()
                    End With
                Catch ex As Exception
                    MessageBox.Show("Exception 3!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    If Not cmdUP Is Nothing Then cmdUP.Dispose()
                End Try

                ' After the rename, the owner's displays and this form's sheet list are refreshed.
                ' Each owner call is wrapped, so an owner that is missing or of another type only
                ' causes a message.
                F8.BackColor = F8_FARBE_H
                Try
                    Dim Form = DirectCast(Owner, KABME310)
                    Form.L_KABEX310_ANZ()
                Catch ex As Exception
                    MessageBox.Show("Exception 4!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
                ' When tsm_NFE is checked, F2 is clicked as well. L_HOLE_BL below runs regardless
                ' of this option.
                If tsm_NFE.Checked = True Then
                    F2.PerformClick()                'hat auch L_HOLE_BL()
                End If
                L_HOLE_BL()
                Try
                    Dim Form = DirectCast(Owner, KABME310)
                    Form.L_KABEX310_BLA()
                Catch ex As Exception
                    MessageBox.Show("Exception 5!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
                Exit Sub                    'fertig, verschoben statt kopiert
            End If
        Else
            ' Cross-project dialog. The second button keeps the source addresses: its DollarStatus
            ' of 2 is carried through the loop below, where it skips renumbering.
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll das Aufmaßblatt '" & Blatt_Quelle & "' aus dem Projekt '" & PROJEKT_REF & "'")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "in das neue Aufmaßblatt '" & ZBlatt & "' im Projekt '" & PROJEKT_NR & "' kopiert werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Die Zieladresse ist: " & ZielAdresse & "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "OK, Originaladresse beibehalten")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus > 2 Then Exit Sub
        End If

        ' Header copy: reads the source header from PROJEKT_REF and inserts a clone under
        ' PROJEKT_NR and ZBlatt through the adapter and its command builder.
        Try
            With cmdKABMEK
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = Blatt_Quelle
                .CommandType = CommandType.Text
                daKABMEK.SelectCommand = cmdKABMEK
                dtKABMEK.Clear()
                daKABMEK.Fill(dtKABMEK)
                cbKABMEK.DataAdapter = daKABMEK
                ' If the source header is missing, Rows(0) throws and the outer handler shows
                ' "Exception 8!". The method then continues with the entries anyway.
                Dim row As DataRow = dtKABMEK.Rows(0)
                ' NewRow on the same table gives the clone an identical schema, so copying column
                ' by column by name covers every field.
                Dim rowNEU As DataRow = dtKABMEK.NewRow
                For Each col As DataColumn In dtKABMEK.Columns
                    rowNEU(col.ColumnName) = row(col.ColumnName)
                Next
                Try
                    ' The copied header always starts with FA_MENGE set and the five other
                    ' quantity flags cleared, whatever the source's flags were.
                    rowNEU("FA_MENGE") = iBSDBBool(True)                        'kopiert Menge-Status 
                    rowNEU("LV_MENGE") = iBSDBBool(False)
                    rowNEU("GS_MENGE") = iBSDBBool(False)
                    rowNEU("VA_MENGE") = iBSDBBool(False)
                    rowNEU("GL_MENGE") = iBSDBBool(False)
                    rowNEU("AU_MENGE") = iBSDBBool(False)
                    rowNEU("PROJEKT") = PROJEKT_NR
                    rowNEU("BLATT") = ZBlatt
                    dtKABMEK.Rows.Add(rowNEU)
                    Try
                        ' An insert failure here is swallowed silently, so the entries are copied
                        ' even if no header row was written.
                        daKABMEK.Update(dtKABMEK)
                    Catch Ex As Exception
                    End Try
                Catch ex As Exception
                    MessageBox.Show("Exception 7!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Dim stack As New StackTrace()
                    Dim ObjFehler As New Fehlermeldung(stack, ex, False)
                    Exit Sub
                Finally
                End Try
            End With
        Catch ex As Exception
            MessageBox.Show("Exception 8!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Dim stack As New StackTrace()
            Dim ObjFehler As New Fehlermeldung(stack, ex, False)
        Finally
            If Not cmdKABMEK Is Nothing Then cmdKABMEK.Dispose()
        End Try

        Dim comm_KABMEN As New Odbc.OdbcCommand()

        ' Entry copy: loads the source sheet's entries in ascending ADRESSE order, so target
        ' addresses are handed out in the same order as in the source.
        Try 'Jetzt die Ansätze kopieren
            With comm_KABMEN
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ?  AND BLATT = ? ORDER BY ADRESSE"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = Blatt_Quelle
                .CommandType = CommandType.Text
                daKABMEN.SelectCommand = comm_KABMEN
                dtKABMEN.Clear()
                daKABMEN.Fill(dtKABMEN)
                ' The command builder supplies the INSERT that daKABMEN.Update uses for the added
                ' rows.
                cbKABMEN = New Odbc.OdbcCommandBuilder(daKABMEN)
                If dtKABMEN.Rows.Count > 0 Then
                    'Progressbar ein
                    L_PB_ANZ("EIN", dtKABMEN.Rows.Count)

                    ' The upper bound is evaluated once, so rows appended to dtKABMEN inside the
                    ' loop are never revisited. For example, 4 source entries give i = 0 to 3 and
                    ' leave 8 rows in the table.
                    For i As Integer = 0 To dtKABMEN.Rows.Count - 1
                        UPB.PerformStep()       'ProgressBar
                        ' Only a cross-project copy checks that each entry's OZ exists in KABPOS
                        ' of the target project. Inside one project the position is already
                        ' present.
                        If PROJEKT_REF <> PROJEKT_NR Then
                            Dim cmdPW_Prüfe_Pos_Vorh As New Odbc.OdbcCommand()
                            Try
                                With cmdPW_Prüfe_Pos_Vorh
                                    .Parameters.Clear()
                                    .Connection = cnnPGMKAIBS
                                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                    .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABMEN.Rows(i).Item("OZ")
                                    .CommandType = CommandType.Text
                                    daKABPOS.SelectCommand = cmdPW_Prüfe_Pos_Vorh
                                    dtKABPOS.Clear()
                                    dtKABPOS = New DataTable
                                    daKABPOS.Fill(dtKABPOS)
                                    If dtKABPOS.Rows.Count = 0 Then
                                        ' KAS113_LSHIFT fills the G_ variables from the OZ. Only
                                        ' G_DROZ is used here, as the position text in the notice.
                                        KAS113.KAS113_LSHIFT(dtKABMEN.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                                        ASKText = ""
                                        PutItemID(ASKText, "T0", "Die Position '" & G_DROZ & "' ist im Zielprojekt nicht vorhanden")
                                        PutItemID(ASKText, "T1", "und wird jetzt ins Zielprojekt '" & PROJEKT_NR & "' übernommen.")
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
                                        PutItemID(ASKText, "BI", "!")
                                        Dim Save_Status As Integer = DollarStatus
                                        DollarStatus = 0
                                        ASK()
                                        ' L_OZ_KOP copies the missing position from PROJEKT_REF to
                                        ' PROJEKT_NR before its entry is inserted, and the owner
                                        ' then redisplays its position list.
                                        L_OZ_KOP(dtKABMEN.Rows(i).Item("OZ"), PROJEKT_REF, PROJEKT_NR)        'nur die Position kopieren
                                        Try
                                            Dim Form = DirectCast(Owner, KABME310)
                                            Form.L_KABEX310_POS()
                                        Catch ex As Exception
                                            MessageBox.Show("Exception 9!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End Try
                                        DollarStatus = Save_Status
                                    End If
                                End With
                            Catch ex As Exception
                                ' A failed position check only shows a message; the entry is still
                                ' copied below.
                                MessageBox.Show("Exception 10!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Finally
                                If Not cmdPW_Prüfe_Pos_Vorh Is Nothing Then cmdPW_Prüfe_Pos_Vorh.Dispose()
                            End Try
                        End If
                        'Ansatz kopieren
                        Dim row As DataRow = dtKABMEN.Rows(i)           'Ansatz holen
                        ' Same clone technique as for the header. Every column is copied, then
                        ' project and sheet are overwritten, and addresses too unless originals
                        ' are kept.
                        Dim rowNEU As DataRow = dtKABMEN.NewRow         'Neue Datenzeile
                        '------------------------------------------
                        For Each col As DataColumn In dtKABMEN.Columns
                            rowNEU(col.ColumnName) = row(col.ColumnName)
                        Next
                        Try
                            rowNEU("PROJEKT") = PROJEKT_NR
                            rowNEU("BLATT") = ZBlatt
                            '''' hier nur prüfen ob ein Adressenwechsel gewollt ist, um dann neue Adr und Kurzbschr zu merken
                            If DollarStatus = 2 Then
                                'nichts machen
                            Else
                                ' Reached only when DollarStatus is not 2. It is 2 after "OK,
                                ' Originaladresse beibehalten" in the other-project dialog; the
                                ' missing-position notice above restores it after its ASK call.
                                rowNEU("ADRESSE") = ZielAdresse
                                ' An entry with a non-empty ADRNAE gets, as ADRNAE, the address
                                ' L_ADR_PLUS yields after its own, which is also the address the
                                ' next copied entry receives. ADRESSE_NEU is restored so that the
                                ' loop's own advance at the end is not doubled.
                                If iBSStr(rowNEU("ADRNAE")).Trim = "" Then
                                Else                            'hier ist eine CALC-Position
                                    Dim Save_Adrnae As String = ADRESSE_NEU.Text
                                    ZielVorsatz = Save_Adrnae
                                    L_ADR_PLUS()
                                    rowNEU("ADRNAE") = ADRESSE_NEU.Text
                                    ADRESSE_NEU.Text = Save_Adrnae
                                End If
                                ' ADRVOR is only rewritten when the source had one. It is then set
                                ' to ZielVorsatz: the address of the latest entry with a non-empty
                                ' ADRNAE in this run, or empty if none has come yet.
                                If iBSStr(rowNEU("ADRVOR")).Trim <> "" Then         'NEU eingefügt 140309
                                    rowNEU("ADRVOR") = ZielVorsatz
                                End If
                            End If
                            ' Every copied entry is marked with MKZ = 3.
                            rowNEU("MKZ") = 3
                            dtKABMEN.Rows.Add(rowNEU)
                            Try
                                ' Update sends only pending changes, and earlier rows were
                                ' accepted by their own Update, so each call inserts just this new
                                ' row. On failure the entries copied so far stay in the target and
                                ' the run stops.
                                daKABMEN.Update(dtKABMEN)
                            Catch Ex As Exception
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Fehler beim Kopieren des Ansatzes bei Adresse '" & ZielAdresse & "'!")
                                PutItemID(ASKText, "T1", "")
                                PutItemID(ASKText, "T2", "An Positionsnummer= '" & rowNEU("OZ") & "'")
                                PutItemID(ASKText, "T3", "Tip: Jetzt mit 'F3' wieder neu Starten!")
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
                                L_PB_ANZ("AUS", 0)
                                Exit Sub
                            End Try
                        Catch ex As Exception
                            MessageBox.Show("Exception 12!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Dim stack As New StackTrace()
                            Dim ObjFehler As New Fehlermeldung(stack, ex, False)
                            Exit Sub
                        Finally
                        End Try
                        ' Advances after each copied entry, also when originals are kept, so
                        ' ZielAdresse and ADRESSE_NEU point one step past the last address handed
                        ' out.
                        L_ADR_PLUS()                      'NEUE Adr als nächste Zieladresse vorhalten
                        ZielAdresse = ADRESSE_NEU.Text
                    Next i
                End If

            End With
        Catch ex As Exception
            MessageBox.Show("Exception 13!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Dim stack As New StackTrace()
            Dim ObjFehler As New Fehlermeldung(stack, ex, False)
        Finally
            If Not comm_KABMEN Is Nothing Then comm_KABMEN.Dispose()
        End Try

        ' The summary shows half of dtKABMEN's row count, because the table holds each source
        ' entry plus its copy. For example, 6 rows show as 3.
        L_PB_ANZ("AUS", 0)
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & dtKABMEN.Rows.Count / 2 & "' Ansätze kopiert.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Hinweis:")
        PutItemID(ASKText, "T3", "Mit 'F2' (=Bearbeiten) können Sie jetzt Ansätze von Positionen in diesem Blatt z.B. entfernen!")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Bearbeiten")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        ' The second button opens KABBP310 modally for the new sheet. This form is disabled while
        ' that dialog is open and re-enabled in Finally, even if ShowDialog throws.
        If DollarStatus = 2 Then
            '---------------
            Dim frm = New KABBP310
            frm.ShowInTaskbar = False
            '------------------------------------------------------
            'hier muss VO=ZBBNR belegt werden, sonst kommt beim Reconnect Unsinn raus!!!
            '------------------------------------------------------
            Try
                VerbindungsOffizier = iBSStr(BNR_NEU.Text).Trim
                Enabled = False
                frm.ShowDialog()
                frm.Dispose()
            Catch ex As Exception
                Dim stack As New StackTrace()
                Dim ObjFehler As New Fehlermeldung(stack, ex, False)
                Exit Sub
            Finally
                Enabled = True
            End Try
        End If

        ' Reloads this form's sheet list so that the new sheet appears; the owner's list follows
        ' below.
        L_HOLE_BL()

        Try 'füllt GRID für die BlattListe im Ausgangs-Blatt (=x3)
            Dim Form = DirectCast(Owner, KABME310)
            Form.L_KABEX310_BLA()
        Catch ex As Exception
            MessageBox.Show("Exception 14!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        'Hole jetzt die neue letzte Adresse für F3 - Start
        Dim comm_KABMED_Neu As New Odbc.OdbcCommand()
        ' Re-reads the target project's addresses after the copy, the same way as at the start, so
        ' that ADRESSE_NEU shows the next address for a following F3 run.
        comm_KABMED_Neu.Parameters.Clear()
        Try
            With comm_KABMED_Neu
                .Connection = cnnPGMKAIBS
                'Komplette neue Liste aller Adressen Zieladr.ist jetzt kleinste = letzte Adresse aus KABMED des Projektes!
                .CommandText = "SELECT ADRESSE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE DESC"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
                daKABMED.SelectCommand = comm_KABMED_Neu
                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)
                If dtKABMED.Rows.Count = 0 Then
                    ADRESSE_NEU.Text = "0001A0"
                End If
            End With
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim ObjFehler As New Fehlermeldung(stack, ex, False)
            Exit Sub
        Finally
            If Not comm_KABMED_Neu Is Nothing Then comm_KABMED_Neu.Dispose()
        End Try

        ' Outside the Try. On a query exception the method has already left, so this only runs
        ' after a successful Fill.
        If dtKABMED.Rows.Count > 0 Then
            ADRESSE_NEU.Text = iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim
            L_ADR_PLUS()         'Zieladresse.+1 Zieladresse wird nächsten Adresse
        End If
    End Sub

End Class
