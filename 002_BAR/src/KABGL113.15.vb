' Handlers for the KABGL113 form (a partial class on iBSForm) that check a stage number, delete or
' strip marked positions in the OZANZ grid, and write a supplement number into marked positions.
' Each marked-row routine first counts rows whose MARK cell is True, asks for confirmation through
' ASK, and then walks the grid again to do the work. ASKText is filled key by key with PutItemID
' before each ASK call, and DollarStatus is read afterwards to branch on the chosen button. After
' database changes, L_OZ_LESEN and then L_OZ_LIST run to reload the grid.
Imports CYLARIA.ENTW.iBS
Imports GL.UFModule
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABGL113
    Inherits iBSForm
    ' Datenbankverbindungen------------------------------------------------------------------------------------------------------------------------------------------------------------
    ' Datenadapter aus Command-Objekten und Datentabellen

#Region "Event-Prozeduren"
    ''' <summary>
    ''' When focus leaves the stage number, it is checked for a dot and left-padded with zeros to
    ''' exactly G_OZST1 characters; a longer value is rejected with a message and focus goes back to
    ''' the field.
    ''' </summary>
    Private Sub H_ST1_Leave(sender As System.Object, e As System.EventArgs) Handles H_ST1.Leave
        With H_ST1
            ' Resets the field to the FARBE_ANZ colours, the pair used for a field that is not
            ' being edited.
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
        ' An empty value skips all checks, so a blank stage number is neither padded nor rejected.
        If H_ST1.Value = "" Then Exit Sub
        Dim y As Integer
        ' Prüfung ob die Stufennummer einen Punkt beinhaltet
        y = H_ST1.Text.IndexOf(".")
        ' The dot check runs before padding, so a value such as "1.2" is never padded.
        If y >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' beinhalten.")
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
            H_ST1.Focus()
        Else
            ' Padding example with G_OZST1 = 3: "7" has length 1, gets two zeros and becomes
            ' "007", and y ends at 3.
            y = H_ST1.Text.Length
            If y < G_OZST1 Then
                Do While y < G_OZST1
                    H_ST1.Text = "0" & H_ST1.Text
                    y = y + 1
                Loop
            End If
            ' Padding leaves y equal to G_OZST1, so this branch can only be reached by input that
            ' was already too long, e.g. "1234" when G_OZST1 is 3.
            If y > G_OZST1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST1 & "' Stellen lang sein!")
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
                H_ST1.Focus()
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' F12 starts deleting the marked positions.
    ''' </summary>
    Private Sub F12_Click(sender As System.Object, e As System.EventArgs) Handles F12.Click
        L_LOE_OZ()
    End Sub
    ''' <summary>
    ''' Deletes marked positions, or only their cost entries, depending on the button chosen in the
    ''' confirmation dialog.
    ''' </summary>
    Private Sub L_LOE_OZ()
        ' Löscht alle markierten Positionen
        ASKText = ""
        ' First pass only counts the marked rows; i feeds the dialog text and the progress bar
        ' size.
        Dim i As Integer = 0
        Dim row As UltraGridRow
        Dim rowsEnu As RowEnumerator = OZANZ.Rows.GetEnumerator
        Do While rowsEnu.MoveNext
            row = rowsEnu.Current
            If row.Cells("MARK").Value = True Then i = i + 1
        Loop
        ' With nothing marked the routine stops after a notice and touches neither the grid nor
        ' the database.
        If i = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Positionen zum Löschen markiert!")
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
        ' The confirmation dialog shows the count on its own text line T2, between the two lines
        ' of wording.
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", i)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "markierten Positionen gelöscht werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Positionen entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
        PutItemID(ASKText, "B3", "Nur die Teilleistungen der Positionen löschen")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ASK()
        ' DollarStatus 2 goes with the B1 choice: the marks are cleared and the rows deselected,
        ' and nothing is deleted.
        If DollarStatus = 2 Then
            'Entfernen der Markierungen und markierte Ozs wieder deselektieren
            rowsEnu = OZANZ.Rows.GetEnumerator
            Do While rowsEnu.MoveNext
                row = rowsEnu.Current
                If row.Cells("MARK").Value = True Then
                    ' Markierung entfernen
                    row.Selected = False
                    row.Cells("MARK").Value = False
                End If
            Loop
            Exit Sub
        End If
        ' DollarStatus 3 goes with the B2 choice: rows are only deselected and keep their MARK
        ' value, so a later run still sees them as marked.
        If DollarStatus = 3 Then
            'Nur die markierten Ozs wieder deselektieren
            rowsEnu = OZANZ.Rows.GetEnumerator
            Do While rowsEnu.MoveNext
                row = rowsEnu.Current
                If row.Cells("MARK").Value = True Then
                    ' Markierte Position wieder deselektieren
                    row.Selected = False
                End If
            Loop
            Exit Sub
        End If
        ' Any other status continues to the deletion loop; L_PB_ANZ shows the progress bar sized
        ' by the marked count i.
        L_PB_ANZ("EIN", i)
        ' LoeschenAktiv is set before the loop and tested on every row; F7 is relabelled as a
        ' cancel key while the loop runs.
        LoeschenAktiv = True
        iBS_SetStatusText("Löschen der Position aktiv...")
        Refresh()
        F7.Text = "F7: Abbrechen"
        ' i is reset so that it now counts the rows actually processed, which the final message
        ' reports.
        i = 0
        rowsEnu = OZANZ.Rows.GetEnumerator
        Do While rowsEnu.MoveNext()
            row = rowsEnu.Current
            ' DoEvents lets pending UI events run between rows, so anything that sets
            ' LoeschenAktiv to False during the loop stops it at the next row.
            Application.DoEvents()
            If LoeschenAktiv = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Löschvorgang wurde vom Benutzer abgebrochen!")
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
                Exit Do
            End If
            If row.Cells("MARK").Value = True Then
                ' The progress bar advances once per marked row, matching the count passed to
                ' L_PB_ANZ.
                UPB.PerformStep()
                i = i + 1
                ' Status 1 is the OK button and removes the whole position; the other path keeps
                ' the position and removes only its rows in KABEKT and KABTL.
                If DollarStatus = 1 Then
                    ' KAS113_LSHIFT is given the OZ together with the stage length and stage
                    ' globals and fills G_DROZ, which the status line then shows.
                    KAS113.KAS113_LSHIFT(row.Cells("OZ__").Value, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    iBS_SetStatusText("Löschen der Positionen [" & G_DROZ & "] aktiv...")
                    Refresh()
                    ' KAS113_LOEPOS deletes the position identified by project number and OZ.
                    KAS113.KAS113_LOEPOS(PROJEKT_NR, row.Cells("OZ__").Value)
                Else
                    'Position bleibt erhalten, nur Ansätze, Lohnsatzleistungen und Teiletexte löschen
                    Dim cmdNEW1 As New Odbc.OdbcCommand
                    ' Each DELETE is scoped to company, project and OZ; an exception is caught
                    ' without a message and the command is disposed in Finally.
                    Try
                        cmdNEW1.Connection = cnnPGMKAIBS
                        cmdNEW1.Parameters.Clear()
                        cmdNEW1.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        cmdNEW1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdNEW1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmdNEW1.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = row.Cells("OZ__").Value
                        cmdNEW1.CommandType = CommandType.Text
                        cmdNEW1.ExecuteNonQuery()
                    Catch ex As Exception
                    Finally
                        If Not cmdNEW1 Is Nothing Then
                            cmdNEW1.Dispose()
                        End If
                    End Try
                    ' The second DELETE runs even when the first one threw, because each has its
                    ' own Try block.
                    Dim cmdNEW2 As New Odbc.OdbcCommand
                    Try
                        cmdNEW2.Connection = cnnPGMKAIBS
                        cmdNEW2.Parameters.Clear()
                        cmdNEW2.CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        cmdNEW2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdNEW2.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmdNEW2.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = row.Cells("OZ__").Value
                        cmdNEW2.CommandType = CommandType.Text
                        cmdNEW2.ExecuteNonQuery()
                    Catch ex As Exception
                    Finally
                        If Not cmdNEW2 Is Nothing Then
                            cmdNEW2.Dispose()
                        End If
                    End Try
                End If
            End If
        Loop
        ' The summary text depends on DollarStatus, which the deletion branch left unchanged
        ' during the loop.
        If DollarStatus = 1 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden " & i & " Positionen gelöscht!")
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
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden bei " & i & " Positionen die Kostenansätze gelöscht!")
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
        End If
        ' Hides the progress bar, restores the F7 caption, ends the delete state, then reloads and
        ' redisplays the positions.
        L_PB_ANZ("AUS", 0)
        F7.Text = "F7: Ende"
        LoeschenAktiv = False
        L_OZ_LESEN()
        L_OZ_LIST()
    End Sub
    ''' <summary>
    ''' Highlights the supplement number field with the active FARBE_AKT colours and puts a hint in
    ''' the status bar.
    ''' </summary>
    Private Sub NANR_Enter(sender As System.Object, e As System.EventArgs) Handles NANR.Enter
        With NANR
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Nummer des Nachtrages.")
        Refresh()
    End Sub
    ''' <summary>
    ''' The listed navigation keys are matched but no action is taken for any of them.
    ''' </summary>
    Private Sub NANR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NANR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' On leaving, the value is normalised through iBSInt and the field gets the FARBE_WIF colours.
    ''' </summary>
    Private Sub NANR_Leave(sender As System.Object, e As System.EventArgs) Handles NANR.Leave
        With NANR
            .Value = iBSInt(.Value)
            .Appearance.ForeColor = FARBE_WIF_V
            .Appearance.BackColor = FARBE_WIF_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub
    ''' <summary>
    ''' The button copies the supplement number into all marked positions.
    ''' </summary>
    Private Sub B_NANR_Click(sender As System.Object, e As System.EventArgs) Handles B_NANR.Click
        L_NANR()
    End Sub
    ''' <summary>
    ''' Sets NACH_NR of each marked position's KABPOS row to the number in NANR, after a count and a
    ''' confirmation.
    ''' </summary>
    Private Sub L_NANR()
        ' Übernahme der Nachtragsnummer in die markierten Ozs
        ASKText = ""
        Dim i As Integer = 0
        Dim row As UltraGridRow
        Dim rowsEnu As RowEnumerator = OZANZ.Rows.GetEnumerator
        Do While rowsEnu.MoveNext
            row = rowsEnu.Current
            If row.Cells("MARK").Value = True Then i = i + 1
        Loop
        ' With nothing marked the routine stops after a notice, before any database access.
        If i = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Positionen markiert!")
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
        ASKText = ""
        ' The question quotes both the raw NANR value and the marked count, e.g. "Soll die
        ' Nachtragsnummer '5' in die 3 markierten Positionen übernommen werden?".
        PutItemID(ASKText, "T0", "Soll die Nachtragsnummer '" & NANR.Value & "' in die " & i & " markierten Positionen übernommen werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        ' Button B1 ("Abbruch") gives status 2 and ends the routine without changes.
        If DollarStatus = 2 Then Exit Sub
        iBS_SetStatusText("Nachtragsübernahme der Positionen aktiv...")
        Refresh()
        Dim strOZ As String = ""
        ' One command object serves every row; its parameters are cleared before each row so they
        ' do not pile up.
        Dim cmdNRANR As New Odbc.OdbcCommand
        i = 0
        rowsEnu = OZANZ.Rows.GetEnumerator
        Do While rowsEnu.MoveNext
            row = rowsEnu.Current
            ' i counts every marked row, including those later skipped because no KABPOS row was
            ' found.
            If row.Cells("MARK").Value = True Then
                i = i + 1
                'Position aktivieren
                row.Activated = True
                row.Selected = False
                Refresh()
                strOZ = iBSStr(row.Cells("OZ__").Value)
                cmdNRANR.Parameters.Clear()
                Try
                    cmdNRANR.Connection = cnnPGMKAIBS
                    cmdNRANR.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdNRANR.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdNRANR.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmdNRANR.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = strOZ
                    cmdNRANR.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmdNRANR
                    ' A new DataTable per row means dtKABPOS holds only the current position, so
                    ' Rows(0) below is that position.
                    dtKABPOS = New DataTable
                    'Datensatz ins Dataset füllen
                    daKABPOS.Fill(dtKABPOS)
                Catch ex As Exception
                End Try
                ' If no KABPOS row matches, the grid row is deactivated here because Continue Do
                ' skips the deactivation at the end of the loop.
                If dtKABPOS.Rows.Count = 0 Then
                    row.Activated = False
                    Continue Do
                End If
                ' The value is converted again with iBSInt, so the stored number matches what
                ' NANR_Leave shows.
                dtKABPOS.Rows(0)!NACH_NR = iBSInt(NANR.Value)
                Try
                    ' Update writes the changed row back through daKABPOS; a failure is reported
                    ' as a lock by another application or user.
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Position kann nicht gespeichert werden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Die Position wird von einer anderen Anwendung/Benutzer gesperrt!")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Andere Anwendung verlassen und noch einmal probieren")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    ' Status 2 (the B1 button) retries the update once; a second failure goes to
                    ' GL.Fehlermeldung with the stack trace.
                    If DollarStatus = 2 Then
                        Try
                            daKABPOS.Update(dtKABPOS)
                        Catch ex2 As Exception
                            Dim FE As New GL.Fehlermeldung(New StackTrace, ex2, False, "")
                        End Try
                    End If
                End Try
            Else
            End If
            'Position deaktivieren
            row.Activated = False
        Loop
        ' The closing message reports i, the number of marked rows visited, not the number of rows
        ' actually updated.
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & i & "' Positionen bearbeitet!")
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
        ' The shared command is disposed only after the loop, then the grid is reloaded and
        ' redisplayed.
        If Not cmdNRANR Is Nothing Then cmdNRANR.Dispose()
        L_OZ_LESEN()
        L_OZ_LIST()
    End Sub

    ''' <summary>
    ''' While StartMerker is True, check-state changes are ignored, so setting the option during
    ''' start-up does not run L_SCHRIST.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        ' Festlegung des Schriftbildes für den Positionstext
        L_SCHRIST()
        ' Reopens the options menu after applying the font setting, so the menu stays open after
        ' the click.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Each of these four menu items passes its own four-letter code to L_UEB_LV, which does the
    ''' actual work.
    ''' </summary>
    Private Sub tsm_LVVA_Click(sender As Object, e As EventArgs) Handles tsm_LVVA.Click
        L_UEB_LV("LVVA")
    End Sub

    Private Sub tsm_VALV_Click(sender As Object, e As EventArgs) Handles tsm_VALV.Click
        L_UEB_LV("VALV")
    End Sub

    Private Sub tsm_FALV_Click(sender As Object, e As EventArgs) Handles tsm_FALV.Click
        L_UEB_LV("FALV")
    End Sub

    Private Sub tsm_FAVA_Click(sender As Object, e As EventArgs) Handles tsm_FAVA.Click
        L_UEB_LV("FAVA")
    End Sub

#End Region

End Class
