' Deletes sheets (Blatt) and switches the form between its sheet-entry and detail-editing levels.
' L_LOESCHEN confirms through the ASK dialog, then removes a sheet's rows from KABMED and KABMEK,
' either for the sheet typed into H_BLATT or for each BLANZ grid row whose AKT cell is False. The
' shared field ebene drives L_SCHALTEN: level 1 leaves sheet entry and the grid usable, while any
' other level runs L_ANZ and leaves only F7 and F8 active. Confirming a number in H_BLATT looks it
' up in KABMEK and moves focus to CB_AKTIV, whose Enter handler raises ebene to 2. ASKText,
' DollarStatus and the connection cnnPGMKAIBS are form state shared by every dialog and database
' step here.
Imports GL

Partial Friend Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Datendefinitionen"

#End Region '<--- Datendefinitionen

#Region "Subroutinen"

    ''' <summary>
    ''' Deletes one sheet or, at the user's choice, all deactivated sheets. KABMED is read first
    ''' only to count the sheet's entries, so the confirmation can warn how many will go.
    ''' DollarStatus then picks the path: 1 ends the routine, 3 runs the bulk deletion, and any
    ''' other value deletes the sheet in H_BLATT.
    ''' </summary>
    Private Sub L_LOESCHEN()
        ' BNR keeps the untrimmed sheet number for the dialog text and for finding the grid row
        ' later; the bulk path overwrites it for each row.
        Dim BNR As String = CStr(H_BLATT.Value)
        Dim I As Integer = 0

        Dim cmdVerbucheZahlung As New Odbc.OdbcCommand
        With cmdVerbucheZahlung
            .Parameters.Clear()
        End With
        Try
            With cmdVerbucheZahlung
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMED" & " WHERE FIRMA = ?" & " AND PROJEKT = ?" & " AND BLATT = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' The trimmed H_BLATT value is the same key that the single-sheet deletes below
                ' use.
                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(H_BLATT.Value).Trim
                .CommandType = CommandType.Text
            End With

            ' A fresh DataTable each time makes Rows.Count reflect only this sheet and not an
            ' earlier fill.
            daKABMED.SelectCommand = cmdVerbucheZahlung
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
        Catch ex As Exception
            ' A failed lookup is logged through Fehlermeldung and aborts before any dialog, so
            ' nothing is deleted.
            Dim st As New System.Diagnostics.StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmdVerbucheZahlung.Dispose()
        End Try

        ' The two dialogs differ only in line T4. With no entries it notes that the sheet is
        ' empty; otherwise it warns with the count, e.g. 12 rows gives "Achtung: Alle '12'
        ' vorhandenen Ansätze...".
        If dtKABMED.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll das Blatt mit der Nummer")
            PutItemID(ASKText, "T1", "'" & BNR & "'")
            PutItemID(ASKText, "T2", "gelöscht werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Anmerkung: In diesem Aufmaßblatt sind keine Ansätze vorhanden.")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbrechen")
            PutItemID(ASKText, "B1", "Satz löschen")
            PutItemID(ASKText, "B2", "Alle Deaktivierten löschen")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is zeroed before each ASK so a value left from an earlier dialog cannot
            ' be read as the answer.
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then Exit Sub
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll das Blatt mit der Nummer")
            PutItemID(ASKText, "T1", "'" & BNR & "'")
            PutItemID(ASKText, "T2", "gelöscht werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Achtung: Alle '" & CStr(dtKABMED.Rows.Count) & "' vorhandenen Ansätze in diesem Blatt werden ebenfalls gelöscht!")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbrechen")
            PutItemID(ASKText, "B1", "Satz löschen")
            PutItemID(ASKText, "B2", "Alle Deaktivierten löschen")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then Exit Sub
        End If
        Dim cmdDELETEKABMEK As New Odbc.OdbcCommand
        Dim cmdDELETEKABMED As New Odbc.OdbcCommand
        ' The bulk path needs a second confirmation, and a result of 1 cancels it again.
        If DollarStatus = 3 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen wirklich 'alle' demarkierten Aufmaßblätter gelöscht werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbrechen")
            PutItemID(ASKText, "B1", "OK löschen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then Exit Sub
            ' The loop walks the BLANZ grid, not the database, so only sheets listed in the grid
            ' with AKT unchecked are deleted.
            For Each dataRow As Infragistics.Win.UltraWinGrid.UltraGridRow In BLANZ.Rows
                If dataRow.Cells("AKT").Value = False Then
                    BNR = iBSStr(dataRow.Cells("BNR").Value).Trim
                    I = I + 1
                    With cmdDELETEKABMED
                        .Parameters.Clear()
                        Try
                            With cmdDELETEKABMED
                                .Connection = cnnPGMKAIBS
                                .CommandText = "DELETE FROM KABMED" & " WHERE FIRMA = ?" & " AND PROJEKT = ?" & " AND BLATT = ?"
                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = BNR
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        Catch ex As Exception
                            ' When the KABMED delete fails, Continue For skips the KABMEK delete,
                            ' so that sheet's KABMEK rows stay in place.
                            I = I - 1
                            Continue For
                        Finally
                            cmdDELETEKABMED.Dispose()
                        End Try
                    End With

                    With cmdDELETEKABMEK
                        .Parameters.Clear()
                        Try
                            With cmdDELETEKABMEK
                                .Connection = cnnPGMKAIBS
                                .CommandText = "DELETE FROM KABMEK" & " WHERE FIRMA = ?" & " AND PROJEKT = ?" & " AND BLATT = ?"
                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = BNR
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        Catch ex As Exception
                            ' A KABMEK failure after a successful KABMED delete still takes the
                            ' sheet out of the count, although its KABMED rows are already gone.
                            I = I - 1
                        Finally
                            cmdDELETEKABMEK.Dispose()
                        End Try
                    End With
                End If
            Next
            ' The summary reports I, and L_HOLE_BL is called once the dialog returns.
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & CStr(I) & "' Blätter mit den dazugehörigen Aufmaßen gelöscht!")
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
            L_HOLE_BL()
        Else
            ' Single-sheet path: KABMED goes first. If that fails, the routine reports it and
            ' exits, leaving KABMEK and the grid untouched.
            With cmdDELETEKABMED
                .Parameters.Clear()
                Try
                    With cmdDELETEKABMED
                        .Connection = cnnPGMKAIBS
                        .CommandText = "DELETE FROM KABMED" & " WHERE FIRMA = ?" & " AND PROJEKT = ?" & " AND BLATT = ?"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(H_BLATT.Value).Trim
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()
                    End With
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Löschen 'KABMED' fehlgeschlagen !")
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
                    cmdDELETEKABMED.Dispose()
                End Try
            End With
            ' A KABMEK failure is only reported and execution continues, so the grid row is still
            ' removed and VerbindungsOffizier still set.
            With cmdDELETEKABMEK
                .Parameters.Clear()
                Try
                    With cmdDELETEKABMEK
                        .Connection = cnnPGMKAIBS
                        .CommandText = "DELETE FROM KABMEK" & " WHERE FIRMA = ?" & " AND PROJEKT = ?" & " AND BLATT = ?"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(H_BLATT.Value).Trim
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()
                    End With
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Löschen 'KABMEK' fehlgeschlagen!")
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
                Finally
                    cmdDELETEKABMEK.Dispose()
                End Try
            End With
            F5.PerformClick()
            ' Removes the first grid row whose trimmed BNR equals BNR, without a prompt
            ' (Delete(False)). Exit For stops the loop right away, since the Rows collection has
            ' just changed.
            For Each dataRow As Infragistics.Win.UltraWinGrid.UltraGridRow In BLANZ.Rows
                If iBSStr(dataRow.Cells("BNR").Value).Trim = BNR Then dataRow.Delete(False) : Exit For
            Next
            ' VerbindungsOffizier gets the sheet number padded with spaces to 10 characters,
            ' followed by "blatt_del". Example: "05" (length 2) gets 8 spaces, so "blatt_del"
            ' starts at position 11; "123456789" gets one space. Lengths outside 2 to 9 get no
            ' padding.
            If H_BLATT.TextLength = 2 Then
                VerbindungsOffizier = H_BLATT.Value & "        blatt_del"
            ElseIf H_BLATT.TextLength = 3 Then
                VerbindungsOffizier = H_BLATT.Value & "       blatt_del"
            ElseIf H_BLATT.TextLength = 4 Then
                VerbindungsOffizier = H_BLATT.Value & "      blatt_del"
            ElseIf H_BLATT.TextLength = 5 Then
                VerbindungsOffizier = H_BLATT.Value & "     blatt_del"
            ElseIf H_BLATT.TextLength = 6 Then
                VerbindungsOffizier = H_BLATT.Value & "    blatt_del"
            ElseIf H_BLATT.TextLength = 7 Then
                VerbindungsOffizier = H_BLATT.Value & "   blatt_del"
            ElseIf H_BLATT.TextLength = 8 Then
                VerbindungsOffizier = H_BLATT.Value & "  blatt_del"
            ElseIf H_BLATT.TextLength = 9 Then
                VerbindungsOffizier = H_BLATT.Value & " blatt_del"
            Else
                VerbindungsOffizier = H_BLATT.Value & "blatt_del"
            End If
            ' Focus goes back to H_BLATT for the next number; entering it runs H_BLATT_Enter,
            ' which resets DollarStatus and the highlight.
            H_BLATT.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets control states from ebene. Level 1 enables F3, F5, F6, F11 and F12 and disables F8. Any
    ''' other level first calls L_ANZ, then disables H_BLATT, BLANZ, F3, F5, F6, F11 and F12.
    ''' Because H_BLATT and BLANZ are enabled at the top in both cases, L_ANZ runs while they are
    ''' still enabled and the lock follows afterwards.
    ''' </summary>
    Private Sub L_SCHALTEN()

        H_BLATT.Enabled = True
        BLANZ.Enabled = True
        If ebene = 1 Then
            ' F7 keeps one button for both levels; only its label changes between "Ende" and
            ' "Abbruch".
            F7.Text = "F7: Ende"
            F3.Enabled = True
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True
            BLANZ.Show()
        Else
            L_ANZ()
            BLANZ.Enabled = False
            F7.Text = "F7: Abbruch"
            H_BLATT.Enabled = False
            F3.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = False
            F12.Enabled = False
        End If
    End Sub

#End Region '<--- Subroutinen

    ''' <summary>
    ''' Resetting DollarStatus on entry keeps an earlier dialog result from lingering; the highlight
    ''' colours set here are undone in H_BLATT_Leave.
    ''' </summary>
    Private Sub H_BLATT_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_BLATT.Enter

        DollarStatus = 0

        H_BLATT.Appearance.ForeColor = FARBE_AKT_V
        H_BLATT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Neuanlage Blatt: Nummer eingeben, dann mit Enter auslösen.")
        Me.Refresh()
    End Sub

    Private Sub H_BLATT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BLATT.KeyDown

        Select Case e.KeyValue
            Case 13
            Case 9
            Case 40
            Case 35
            Case Else
        End Select
        ' Key values 27 (Escape) and 118 (F7) both act as a click on the F7 button.
        If e.KeyValue = 27 Or e.KeyValue = 118 Then F7.PerformClick()
        ' Enter, Tab and Down arrow (13, 9, 40) confirm the number. At least two characters are
        ' needed: "1" is rejected and focus returns to H_BLATT, while "01" passes.
        If e.KeyValue = 13 Or e.KeyValue = 9 Or e.KeyValue = 40 Then
            If H_BLATT.TextLength < 2 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Stellenanzahl der Blattnummer muß mindestens '2' [01,02...] sein!")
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
                H_BLATT.Focus()
                Exit Sub
            Else
                Dim cmdNEUKAB As New Odbc.OdbcCommand
                With cmdNEUKAB
                    .Parameters.Clear()
                End With
                Try
                    With cmdNEUKAB
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KABMEK" & " WHERE FIRMA = ?" & " AND PROJEKT = ?" & " AND BLATT = ?"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = H_BLATT.Value
                        .CommandType = CommandType.Text
                    End With

                    daKABMEK.SelectCommand = cmdNEUKAB
                    dtKABMEK = New DataTable
                    dtKABMEK.Clear()
                    daKABMEK.Fill(dtKABMEK)
                    ' A sheet counts as existing when KABMEK has any row for it. With no row,
                    ' L_ANL_NEU gets the typed number; otherwise L_ANZ is called.
                    If dtKABMEK.Rows.Count = 0 Then
                        L_ANL_NEU(H_BLATT.Value)
                    Else
                        L_ANZ()
                    End If
                Catch ex As Exception
                    Dim st As New System.Diagnostics.StackTrace()
                    Dim fehler As New Fehlermeldung(st, ex, False, "")
                Finally
                    cmdNEUKAB.Dispose()
                End Try
                ' This line is reached after success and after a logged lookup error. Focusing
                ' CB_AKTIV fires CB_AKTIV_Enter, which raises ebene to 2 and calls L_SCHALTEN.
                CB_AKTIV.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Restores the idle colours and clears the status text that H_BLATT_Enter set.
    ''' </summary>
    Private Sub H_BLATT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BLATT.Leave

        H_BLATT.Appearance.ForeColor = FARBE_WIF_V
        H_BLATT.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Entering the first detail field is what moves the form from level 1 to level 2.
    ''' </summary>
    Private Sub CB_AKTIV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_AKTIV.Enter

        ' Setzt ebene auf 2
        If ebene = 1 Then
            ' Because ebene is checked first, L_SCHALTEN, and with it L_ANZ, runs only on the move
            ' to level 2 and not on every focus change between CB_AKTIV and CB_SPERRE.
            ebene = 2
            L_SCHALTEN()
        End If

        ' Aktuelles Tabellenfeld festlegen
        AKT_FELD = "CB_AKTIV"

        ' Hilfetext in der Statusleiste anzeigen
        iBS_SetStatusText("Aktiviert: Die Mengen werden bei der Rechnungsschreibung berücksichtigt.")
        Me.Refresh()
        ' Hintergrundfarbe definieren
        CB_AKTIV.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up stays on CB_AKTIV, Down and Enter move to CB_SPERRE, and key value 127 clicks F7; the
    ''' other listed keys do nothing.
    ''' </summary>
    Private Sub CB_AKTIV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_AKTIV.KeyDown
        Select Case e.KeyValue
            Case Keys.Up            ' Pfeil nach oben
                CB_AKTIV.Focus()
            Case Keys.Down          ' Pfeil nach unten
                CB_SPERRE.Focus()
            Case Keys.Right         ' Pfeil nach rechts
            Case Keys.Left          ' Pfeil nach links
            Case Keys.PageDown      ' Seite nach unten
            Case Keys.Home          ' Pos1 / Home
            Case Keys.Enter         ' Enter
                CB_SPERRE.Focus()
            Case 127                ' ENTF
                ' ESC also F7
                F7.PerformClick()
            Case Keys.End           ' Ende / End
        End Select
    End Sub

    ''' <summary>
    ''' The background goes back to a fixed opaque light grey (240, 240, 240), not to a saved
    ''' colour.
    ''' </summary>
    Private Sub CB_AKTIV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_AKTIV.Leave

        iBS_SetStatusText("")
        Me.Refresh()
        ' Hintergrundfarbe zurücksetzen
        CB_AKTIV.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Same level switch as CB_AKTIV_Enter, so whichever check box is entered first raises ebene to
    ''' 2.
    ''' </summary>
    Private Sub CB_SPERRE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SPERRE.Enter

        ' Setzt ebene auf 2
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' Aktuelles Tabellenfeld festlegen
        AKT_FELD = "CB_SPERRE"

        ' Hilfetext in der Statusleiste anzeigen
        iBS_SetStatusText("Aktiviert: Das Aufmaßblatt ist schreibgeschützt! Keine weitere Bearbeitung möglich!")
        Me.Refresh()
        ' Hintergrundfarbe definieren
        CB_SPERRE.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes back to CB_AKTIV, Down and Enter move on to TEXT_01, and key value 127 clicks F7.
    ''' </summary>
    Private Sub CB_SPERRE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_SPERRE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up            ' Pfeil nach oben
                CB_AKTIV.Focus()
            Case Keys.Down          ' Pfeil nach unten
                TEXT_01.Focus()
            Case Keys.Right         ' Pfeil nach rechts
            Case Keys.Left          ' Pfeil nach links
            Case Keys.PageDown      ' Seite nach unten
            Case Keys.Home          ' Pos1 / Home
            Case Keys.Enter         ' Enter
                TEXT_01.Focus()
            Case 127                ' ENTF
                ' ESC also F7
                F7.PerformClick()
            Case Keys.End           ' Ende / End
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors CB_AKTIV_Leave: clears the status text and restores the fixed grey background.
    ''' </summary>
    Private Sub CB_SPERRE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SPERRE.Leave

        iBS_SetStatusText("")
        Me.Refresh()
        ' Hintergrundfarbe zurücksetzen
        CB_SPERRE.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
    End Sub

End Class
