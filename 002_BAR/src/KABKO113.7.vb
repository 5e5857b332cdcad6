' Loads, extends and numbers a target position list held in dtKABPOS_Z and shown in the grid
' ZIANZ, with the grid QUANZ as the source of new rows. L_ANZ_ZOZ reads the target project's
' KABPOS rows, splits each OZ into level, position and index fields and binds the table.
' L_ZIEL_PLUS appends the active source row to that same table, and L_NR_EIN renumbers the
' positions under each heading, which L_NR_AUS blanks again. Every method treats a row with an
' empty ME__ as a heading (level) row and any other row as a position. The configured widths
' z_ozst5…z_ozst1 and z_ozpos decide which ST columns are read or written and how long a position
' number is.
Imports GL.GLModule
Imports GL.UFModule
Imports GL.Wave
Imports GL.TMModule
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Nummeriere Positionen"
    '++++
    Private Sub L_NR_EIN()
        ' Renumbers POS for every position in ZIANZ, restarting at each heading and giving each
        ' position its heading's level values, but only after every heading has its deepest
        ' configured level filled.
        Cursor.Current = Cursors.WaitCursor
        ' LZ5…LZ1 hold the level values of the latest heading and are written into each position
        ' that follows it; before the first heading they stay empty strings.
        Dim LZ5 As String = ""
        Dim LZ4 As String = ""
        Dim LZ3 As String = ""
        Dim LZ2 As String = ""
        Dim LZ1 As String = ""
        Dim LPO As String = ""
        ' LZPO is the running position number under the current heading.
        Dim LZPO As Integer = 0
        Dim LSTR As String = ""
        Dim LZSTR As Integer = 0
        Dim zeile As Integer

        '++++ Kontrolleinträge auf Vollständigkeit
        For Each ROW As UltraGridRow In ZIANZ.Rows
            ' Only heading rows are checked, and only the deepest configured level: with z_ozst5 >
            ' 0 just ST5 must be filled, otherwise ST4 if z_ozst4 > 0, and so on. The first
            ' heading that fails shows a message and leaves the method before any row is changed.
            If iBSStr(ROW.Cells("ME__").Value) = vbNullString Then
                If z_ozst5 > 0 Then
                    '++++ Stufen-Nr. 5
                    If iBSStr(ROW.Cells("ST5").Value) = vbNullString Then
                        ' The message is built as an item list: T0 carries the text and B0 the
                        ' only button caption, with the other text and button slots set empty.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Stufennummer '5' fehlt!")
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
                    End If
                ElseIf z_ozst4 > 0 Then
                    '++++ Stufen-Nr. 4
                    If iBSStr(ROW.Cells("ST4").Value) = vbNullString Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Stufennummer '4' fehlt!")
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
                    End If
                ElseIf z_ozst3 > 0 Then
                    '++++ Stufen-Nr. 3
                    If iBSStr(ROW.Cells("ST3").Value) = vbNullString Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Stufennummer '3' fehlt!")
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
                    End If
                ElseIf z_ozst2 > 0 Then
                    '++++ Stufen-Nr. 2
                    If iBSStr(ROW.Cells("ST2").Value) = vbNullString Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Stufennummer '2' fehlt!")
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
                    End If
                ElseIf z_ozst1 > 0 Then
                    '++++ Stufen-Nr. 1
                    If iBSStr(ROW.Cells("ST1").Value) = vbNullString Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Stufennummer '1' fehlt!")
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
                    End If
                End If
            End If
        Next

        ' Counts the grid rows so the progress bar can be set up for one step per row.
        zeile = 0
        For Each ROW As UltraGridRow In ZIANZ.Rows
            zeile += 1
        Next

        L_PB_ANZ("EIN", zeile)

        iBS_SetStatusText("Nummerierung aktiv...")
        Refresh()

        For Each ROW As UltraGridRow In ZIANZ.Rows
            UPB.PerformStep()
            ' A heading resets the counter and captures its level values, reading only the ST
            ' columns that exist at the configured depth.
            If iBSStr(ROW.Cells("ME__").Value) = vbNullString Then
                '++++ Stufenweise Nummerierung aktualisieren
                LZPO = 0
                If z_ozst5 > 0 Then
                    Try
                        LZ5 = iBSStr(ROW.Cells("ST5").Value).Trim
                        LZ4 = iBSStr(ROW.Cells("ST4").Value).Trim
                        LZ3 = iBSStr(ROW.Cells("ST3").Value).Trim
                        LZ2 = iBSStr(ROW.Cells("ST2").Value).Trim
                        LZ1 = iBSStr(ROW.Cells("ST1").Value).Trim
                    Catch ex As Exception
                    End Try
                ElseIf z_ozst4 > 0 Then
                    Try
                        LZ4 = iBSStr(ROW.Cells("ST4").Value).Trim
                        LZ3 = iBSStr(ROW.Cells("ST3").Value).Trim
                        LZ2 = iBSStr(ROW.Cells("ST2").Value).Trim
                        LZ1 = iBSStr(ROW.Cells("ST1").Value).Trim
                    Catch ex As Exception
                    End Try
                ElseIf z_ozst3 > 0 Then
                    Try
                        LZ3 = iBSStr(ROW.Cells("ST3").Value).Trim
                        LZ2 = iBSStr(ROW.Cells("ST2").Value).Trim
                        LZ1 = iBSStr(ROW.Cells("ST1").Value).Trim
                    Catch ex As Exception
                    End Try
                ElseIf z_ozst2 > 0 Then
                    Try
                        LZ2 = iBSStr(ROW.Cells("ST2").Value).Trim
                        LZ1 = iBSStr(ROW.Cells("ST1").Value).Trim
                    Catch ex As Exception
                    End Try
                ElseIf z_ozst1 > 0 Then
                    Try
                        LZ1 = iBSStr(ROW.Cells("ST1").Value).Trim
                    Catch ex As Exception
                    End Try
                End If
            Else
                ' Each position adds the step width, so with a step of 10 three positions under
                ' one heading become 10, 20 and 30.
                LZPO += SCHRITTWEITE.Value
                If tsm_IND.Checked Then
                    ' nur "Indent-Positionen" nummerieren
                    LSTR = iBSStr(ROW.Cells("IND").Value).Trim
                    ' With tsm_IND checked, a row with a non-empty IND takes back its increment
                    ' and shares the previous position's number. Example with step 10: A (no IND)
                    ' gets 10, B (IND set) stays 10, C gets 20. If that leaves 0, as for an IND
                    ' row first under a heading, it becomes 1.
                    If LSTR <> "" Then LZPO -= SCHRITTWEITE.Value
                    If LZPO = 0 Then LZPO = 1
                End If
                ' LZPO = Position
                LPO = LZPO.ToString("########")
                LZSTR = LPO.Length
                ' Left-pads with zeros to z_ozpos characters, e.g. z_ozpos 4 and LZPO 30 give
                ' "0030"; a number longer than z_ozpos is left as it is.
                While z_ozpos > LZSTR
                    LPO = "0" + LPO : LZSTR += 1
                End While
                ROW.Cells("POS").Value = LPO
                '++++ Stufenweise Nummerierung aktualisieren
                If z_ozst5 > 0 Then
                    ' The position inherits the current heading's level values, written only for
                    ' the levels that exist at the configured depth.
                    ROW.Cells("ST5").Value = LZ5
                    ROW.Cells("ST4").Value = LZ4
                    ROW.Cells("ST3").Value = LZ3
                    ROW.Cells("ST2").Value = LZ2
                    ROW.Cells("ST1").Value = LZ1
                ElseIf z_ozst4 > 0 Then
                    ROW.Cells("ST4").Value = LZ4
                    ROW.Cells("ST3").Value = LZ3
                    ROW.Cells("ST2").Value = LZ2
                    ROW.Cells("ST1").Value = LZ1
                ElseIf z_ozst3 > 0 Then
                    ROW.Cells("ST3").Value = LZ3
                    ROW.Cells("ST2").Value = LZ2
                    ROW.Cells("ST1").Value = LZ1
                ElseIf z_ozst2 > 0 Then
                    ROW.Cells("ST2").Value = LZ2
                    ROW.Cells("ST1").Value = LZ1
                ElseIf z_ozst1 > 0 Then
                    ROW.Cells("ST1").Value = LZ1
                End If

            End If

        Next
        L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' Blanks POS on every row of the target grid and leaves the level columns as they are.
    ''' </summary>
    Private Sub L_NR_AUS()
        For Each ROW As UltraGridRow In ZIANZ.Rows
            ROW.Cells("POS").Value = ""
        Next
    End Sub
#End Region

    '++++
    Private Sub L_ZIEL_PLUS()
        ' aktive Zeile der Quelle auf Zielrechnung übertragen
        Dim ZNEW As DataRow
        ' Appends the active QUANZ row to dtKABPOS_Z, keeping its source project in QPR and its
        ' source OZ in QOZ so the new row can be told apart from rows loaded by L_ANZ_ZOZ, whose
        ' QPR and QOZ are empty.
        ZNEW = dtKABPOS_Z.NewRow()
        ZNEW("KURZ") = iBSStr(QUANZ.ActiveRow.Cells("KURZ").Value).Trim
        ZNEW("LANG") = iBSStr(QUANZ.ActiveRow.Cells("LANG").Value).Trim
        ZNEW("LVME") = iBSStr(QUANZ.ActiveRow.Cells("LVME").Value).Trim
        ZNEW("ME__") = iBSStr(QUANZ.ActiveRow.Cells("ME__").Value).Trim
        ZNEW("QPR") = iBSStr(QUANZ.ActiveRow.Cells("PROJEKT").Value).Trim
        ZNEW("QOZ") = iBSStr(QUANZ.ActiveRow.Cells("OZ").Value)     ' ohne .Trim
        ' A source heading (empty ME__) always brings its level values along, so L_NR_EIN can
        ' later carry them down to the positions below it.
        If iBSStr(QUANZ.ActiveRow.Cells("ME__").Value).Trim = "" Then
            ZNEW("ST5") = iBSStr(QUANZ.ActiveRow.Cells("ST5").Value).Trim
            ZNEW("ST4") = iBSStr(QUANZ.ActiveRow.Cells("ST4").Value).Trim
            ZNEW("ST3") = iBSStr(QUANZ.ActiveRow.Cells("ST3").Value).Trim
            ZNEW("ST2") = iBSStr(QUANZ.ActiveRow.Cells("ST2").Value).Trim
            ZNEW("ST1") = iBSStr(QUANZ.ActiveRow.Cells("ST1").Value).Trim
        End If
        ' With tsm_OZ checked, the complete source numbering is copied for headings and positions
        ' alike, including POS and IND.
        If tsm_OZ.Checked Then
            ZNEW("ST5") = iBSStr(QUANZ.ActiveRow.Cells("ST5").Value).Trim
            ZNEW("ST4") = iBSStr(QUANZ.ActiveRow.Cells("ST4").Value).Trim
            ZNEW("ST3") = iBSStr(QUANZ.ActiveRow.Cells("ST3").Value).Trim
            ZNEW("ST2") = iBSStr(QUANZ.ActiveRow.Cells("ST2").Value).Trim
            ZNEW("ST1") = iBSStr(QUANZ.ActiveRow.Cells("ST1").Value).Trim
            ZNEW("POS") = iBSStr(QUANZ.ActiveRow.Cells("POS").Value).Trim
            ZNEW("IND") = iBSStr(QUANZ.ActiveRow.Cells("IND").Value).Trim
            ' aktuelle Stufennummerierung prüfen
            If G_OZST5 > 0 And z_ozst5 = 0 Then ZNEW("ST5") = ""
            If G_OZST4 > 0 And z_ozst4 = 0 Then ZNEW("ST4") = ""
            If G_OZST3 > 0 And z_ozst3 = 0 Then ZNEW("ST3") = ""
            If G_OZST2 > 0 And z_ozst2 = 0 Then ZNEW("ST2") = ""
            If G_OZST1 > 0 And z_ozst1 = 0 Then ZNEW("ST1") = ""
        End If
        dtKABPOS_Z.Rows.Add(ZNEW)

        '++++ Anzeige einschalten!
        If anz_ziel = 0 Then
            ' The first appended row shows the grid and binds it. This matters when L_ANZ_ZOZ
            ' found no rows, because that path returns before binding the grid.
            ZIANZ.Show()
            ' DataSource der Tabelle zuordnen
            ZIANZ.DataSource = dtKABPOS_Z.DefaultView
        End If
        ' anz_ziel counts appended rows and is only ever increased here.
        anz_ziel += 1

        ' Moves the grid to the last row of the band, where the appended row is expected to
        ' appear.
        ZIANZ.PerformAction(UltraGridAction.LastRowInBand, False, False)
    End Sub


#Region "Holen Postionssätze"
    ''' <summary>
    ''' Reads the target project's KABPOS rows into a new dtKABPOS_Z, adds the display columns
    ''' shared with L_ZIEL_PLUS and L_NR_EIN, fills them from each row's OZ and data, and binds
    ''' ZIANZ.
    ''' </summary>
    Private Sub L_ANZ_ZOZ()

        Cursor.Current = Cursors.WaitCursor
        Dim cmd As OdbcCommand = New OdbcCommand()
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' The ? placeholders are positional, so the parameters must be added in the order
            ' FIRMA, PROJEKT, OZ; the names given to Add are not used for matching.
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = ZProjekt
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            cmd.CommandType = CommandType.Text
            daKABPOS_Z.SelectCommand = cmd
            dtKABPOS_Z = New DataTable()
            daKABPOS_Z.Fill(dtKABPOS_Z)
            ' An empty result still gets the display columns so that L_ZIEL_PLUS can add rows. It
            ' returns without binding the grid or starting the progress bar.
            If dtKABPOS_Z.Rows.Count = 0 Then
                dtKABPOS_Z.Columns.Add("QPR", GetType(String))
                dtKABPOS_Z.Columns.Add("QOZ", GetType(String))
                dtKABPOS_Z.Columns.Add("ST5", GetType(String))
                dtKABPOS_Z.Columns.Add("ST4", GetType(String))
                dtKABPOS_Z.Columns.Add("ST3", GetType(String))
                dtKABPOS_Z.Columns.Add("ST2", GetType(String))
                dtKABPOS_Z.Columns.Add("ST1", GetType(String))
                dtKABPOS_Z.Columns.Add("POS", GetType(String))
                dtKABPOS_Z.Columns.Add("IND", GetType(String))
                dtKABPOS_Z.Columns.Add("DROZ", GetType(String))
                dtKABPOS_Z.Columns.Add("KURZ", GetType(String))
                dtKABPOS_Z.Columns.Add("LVME", GetType(String))
                dtKABPOS_Z.Columns.Add("ME__", GetType(String))
                Exit Sub
            End If
        Catch ex As Exception
            ' On a database error the exception goes to GL.Fehlermeldung and the method returns;
            ' dtKABPOS_Z may then be a new table that has no columns.
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' HITS sets the progress bar range and bounds the row loop below.
        HITS = dtKABPOS_Z.Rows.Count

        L_PB_ANZ("EIN", HITS)

        ' Spalten anpassen
        dtKABPOS_Z.Columns.Add("QPR", GetType(String))
        ' The same columns as in the empty-result path, so both paths leave the table with one
        ' layout for the other methods.
        dtKABPOS_Z.Columns.Add("QOZ", GetType(String))
        dtKABPOS_Z.Columns.Add("ST5", GetType(String))
        dtKABPOS_Z.Columns.Add("ST4", GetType(String))
        dtKABPOS_Z.Columns.Add("ST3", GetType(String))
        dtKABPOS_Z.Columns.Add("ST2", GetType(String))
        dtKABPOS_Z.Columns.Add("ST1", GetType(String))
        dtKABPOS_Z.Columns.Add("POS", GetType(String))
        dtKABPOS_Z.Columns.Add("IND", GetType(String))
        dtKABPOS_Z.Columns.Add("DROZ", GetType(String))
        dtKABPOS_Z.Columns.Add("KURZ", GetType(String))
        dtKABPOS_Z.Columns.Add("LVME", GetType(String))
        dtKABPOS_Z.Columns.Add("ME__", GetType(String))

        Dim ee As Integer = 0
        For zz = 0 To HITS - 1
            ' With tsb_ZIEL checked, the loaded rows are discarded and only the column layout
            ' remains, so the target starts empty and is built up through L_ZIEL_PLUS.
            If tsb_ZIEL.Checked Then
                dtKABPOS_Z.Clear()
            Else
                ' Progress is reported less often as the row count grows. For example, 750 rows
                ' use zz Mod 100, which updates at rows 100 to 700 (seven times); under 50 rows
                ' every row except the first updates.
                If dtKABPOS_Z.Rows.Count < 50 Then
                    ee = 0
                ElseIf dtKABPOS_Z.Rows.Count < 100 Then
                    ee = zz Mod 10
                ElseIf dtKABPOS_Z.Rows.Count < 500 Then
                    ee = zz Mod 50
                ElseIf dtKABPOS_Z.Rows.Count < 1000 Then
                    ee = zz Mod 100
                ElseIf dtKABPOS_Z.Rows.Count < 2000 Then
                    ee = zz Mod 200
                ElseIf dtKABPOS_Z.Rows.Count < 3000 Then
                    ee = zz Mod 300
                ElseIf dtKABPOS_Z.Rows.Count < 4000 Then
                    ee = zz Mod 400
                ElseIf dtKABPOS_Z.Rows.Count < 5000 Then
                    ee = zz Mod 500
                Else
                    ee = zz Mod 1000
                End If

                '++++ ProgressBar anzeigen
                If ee = 0 And zz > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & zz & "' von'" & dtKABPOS_Z.Rows.Count & "'] aktiv...")
                    Refresh()
                End If
                ' ZNEW is the loaded row itself, so the assignments below fill its new columns in
                ' place and add no rows.
                Dim ZNEW As DataRow = dtKABPOS_Z.Rows(zz)

                ' Splits the row's OZ according to the configured widths; the G_ fields it leaves
                ' are then copied into the level, position, index and DROZ columns.
                KAS113.KAS113_LSHIFT(CStr(dtKABPOS_Z.Rows(zz)("OZ")), z_ozst5, z_ozst4, z_ozst3, z_ozst2, z_ozst1, z_ozpos, z_ozind, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ZNEW("DROZ") = G_DROZ
                ZNEW("KURZ") = iBSStr(dtKABPOS_Z.Rows(zz)("TEXT")).Trim
                ' Only non-heading rows get a quantity and a unit. LV_MENGE is formatted with
                ' three decimals and group separators, e.g. 1234.5 gives "1,234.500" in a culture
                ' using comma and point.
                If iBSBool(dtKABPOS_Z.Rows(zz)("KZ_STUFE")) = False Then
                    ' bei Stufen ohne Preise/Menge; LVME und ME__
                    ' hier nur als Info mitgeben
                    ZNEW("LVME") = iBSDec(dtKABPOS_Z.Rows(zz)("LV_MENGE")).ToString("###,###,##0.000")
                    ZNEW("ME__") = iBSStr(dtKABPOS_Z.Rows(zz)("DIM")).Trim
                    ' A position without a unit gets "•" so that its ME__ is never empty, because
                    ' the ME__ tests in L_NR_EIN and L_ZIEL_PLUS would otherwise treat it as a
                    ' heading.
                    If iBSStr(ZNEW("ME__")).Trim = "" Then ZNEW("ME__") = "•"
                End If
                ZNEW("ST5") = G_ST5
                ZNEW("ST4") = G_ST4
                ZNEW("ST3") = G_ST3
                ZNEW("ST2") = G_ST2
                ZNEW("ST1") = G_ST1
                ZNEW("POS") = G_POS
                ZNEW("IND") = G_IND
                ' Empty QPR and QOZ mark rows that come from the target project itself, not from
                ' the source grid.
                ZNEW("QPR") = ""
                ZNEW("QOZ") = ""
            End If
        Next

        ' Anzeige einschalten
        ZIANZ.DataSource = dtKABPOS_Z.DefaultView
        ' Binding happens after the loop, so the grid receives the fully filled columns at once.
        iBS_SetStatusText("Fertig")
        Refresh()
        Cursor.Current = Cursors.Arrow

        ' Ends the progress display started with HITS above.
        L_PB_ANZ("AUS", 0)
    End Sub
#End Region

End Class
