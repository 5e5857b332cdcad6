' Handles the part of the KABKA111 form that keeps cost types (rows in KABKOA, with related rows
' in KABKOE), grouped by a surcharge group (ZUGRU) within company PR_FIRMA and a project. The
' number field NUMMER is the entry point: Enter, Tab or Down validates the number, then shows the
' cost type, or offers to create it from the one shown now. Focus then moves to BEZ, whose Enter
' handler raises the shared `ebene` level from 1 to 2 through L_SCHALTEN, which enables or
' disables the function keys. L_LOESCHEN deletes one cost type or a whole group. The branches on
' DollarStatus after each ASK treat it as the chosen button's index plus one.
Imports Infragistics.Win.UltraWinEditors
Imports combit
Imports GL

Partial Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Subs, Functions"


    ''' <summary>
    ''' Deletes either the shown cost type or its whole surcharge group, after a confirmation
    ''' dialog. The whole-group choice is offered only for groups other than "A", and only when no
    ''' KABPOS positions still use the group.
    ''' </summary>
    Private Sub L_LOESCHEN()

        ' Reads the number of the row currently loaded in dtKABKOA, so at least one row must be
        ' loaded before this is called.
        Dim strKATxt As String = iBSStr(dtKABKOA.Rows(0).Item("NUMMER")).Trim

        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Kostenart")
        PutItemID(ASKText, "T1", "'" & strKATxt & "'")
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        ' Group "A" cannot be deleted as a whole, so the hint tells the user to display a specific
        ' group first.
        If ZUGRU.Value = "A" Then
            PutItemID(ASKText, "T4", "(Zum Löschen einer kompletten Zuschlagsgruppe diese erst anzeigen!)")
        End If
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Kostenart löschen")
        ' This is a string comparison: group "C" gives the button "Komplette Zuschlagsgruppe 'C'
        ' löschen", while "A" or anything sorting before it leaves B2 empty, so no third button
        ' appears.
        If ZUGRU.Value > "A" Then
            PutItemID(ASKText, "B2", "Komplette Zuschlagsgruppe '" & ZUGRU.Value & "' löschen")
        Else
            PutItemID(ASKText, "B2", "")
        End If
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK so that the branches below only see the answer to this
        ' dialog; 1 is B0 "Abbrechen" and leaves without changes.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then Exit Sub

        If DollarStatus = 3 Then            ' Komplette Zuschlagsgruppe löschen

            ' Any error in the position check is passed to GL.Fehlermeldung, and the method ends
            ' without deleting anything.
            Try
                Dim cmdDelKAPos As New Odbc.OdbcCommand
                cmdDelKAPos.Parameters.Clear()
                cmdDelKAPos.Connection = cnnPGMKAIBS
                ' Loads every KABPOS position that still belongs to the group; the group may be
                ' deleted only if this comes back empty.
                cmdDelKAPos.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?"
                cmdDelKAPos.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdDelKAPos.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdDelKAPos.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = ZUGRU.Value
                cmdDelKAPos.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdDelKAPos
                ' A fresh DataTable keeps Fill from adding these rows to those of an earlier
                ' query.
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then

                    Dim cmdDelZg As New Odbc.OdbcCommand
                    cmdDelZg.Parameters.Clear()
                    Try
                        cmdDelZg.Connection = cnnPGMKAIBS
                        cmdDelZg.CommandText = "DELETE KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?"
                        cmdDelZg.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdDelZg.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmdDelZg.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = ZUGRU.Value
                        cmdDelZg.CommandType = CommandType.Text
                        ' The KABKOA rows of the group are removed first; the same command and
                        ' parameters are then reused for KABKOE by changing only the SQL text.
                        cmdDelZg.ExecuteNonQuery()
                        cmdDelZg.CommandText = "DELETE FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?"
                        cmdDelZg.ExecuteNonQuery()

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Zuschlagsgruppe '" & ZUGRU.Value & "' wurde gelöscht!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()

                        ' After deleting, the group list is reloaded and the form jumps to group
                        ' "A", cost type "1", because the group shown before no longer exists.
                        L_HOLE_GR()
                        ZUGRU.Value = "A"
                        NUMMER.Value = "1"
                        L_ANZ(NUMMER.Value)
                        Exit Sub

                    Catch myException As Exception
                        Dim trace As StackTrace = New StackTrace()
                        Dim zgFehler As New GL.Fehlermeldung(trace, myException, False, "")
                    Finally
                        If cmdDelZg IsNot Nothing Then cmdDelZg.Dispose()
                    End Try

                Else

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Zuschlagsgruppe kann nicht gelöscht werden!")
                    ' The count tells the user how many positions must first be moved to another
                    ' group, e.g. "Es existieren noch '3' Position(en) mit dieser Gruppe!".
                    PutItemID(ASKText, "T1", "Es existieren noch '" & CStr(dtKABPOS.Rows.Count) & "' Position(en) mit dieser Gruppe!")
                    PutItemID(ASKText, "T2", "(Über Globaländerungen (auf 'A') zurücksetzen)")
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

            Catch myException As Exception
                Dim trace As StackTrace = New StackTrace()
                Dim posFehler As New GL.Fehlermeldung(trace, myException, False, "")
            End Try

        Else                                ' Einzel-KA löschen

            ' A non-zero KOS_D on the shown row marks cost types that already have calculated
            ' costs; these are refused before any delete runs.
            If iBSDec(dtKABKOA.Rows(0).Item("KOS_D")) <> 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Kostenart kann nicht mehr gelöscht werden!")
                PutItemID(ASKText, "T1", "Es existieren schon kalkulierte Kosten für diese Gruppe!")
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

            ' Deletes the single KABKOA row chosen by company, project, group and number. A
            ' failure only shows a message, and the KABKOE delete below still runs.
            Dim cmdDelKOA As New Odbc.OdbcCommand
            Try
                cmdDelKOA.Connection = cnnPGMKAIBS
                cmdDelKOA.Parameters.Clear()
                cmdDelKOA.CommandText = "DELETE FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
                cmdDelKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdDelKOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                cmdDelKOA.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = ZUGRU.Value
                cmdDelKOA.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER.Value
                cmdDelKOA.CommandType = CommandType.Text
                If cmdDelKOA.ExecuteNonQuery = 0 Then
                End If
            Catch myException As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Löschen der Kostenart fehlgeschlagen !")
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
                If cmdDelKOA IsNot Nothing Then cmdDelKOA.Dispose()
            End Try

            ' Removes the KABKOE rows of the same cost type, using the same four-part key as the
            ' KABKOA delete.
            Dim cmdDelKOE As New Odbc.OdbcCommand
            Try
                cmdDelKOE.Connection = cnnPGMKAIBS
                cmdDelKOE.Parameters.Clear()
                cmdDelKOE.CommandText = "DELETE FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
                cmdDelKOE.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdDelKOE.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                cmdDelKOE.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = ZUGRU.Value
                cmdDelKOE.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER.Value
                cmdDelKOE.CommandType = CommandType.Text
                If cmdDelKOE.ExecuteNonQuery = 0 Then
                End If
            Catch myException As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Löschen der Kostenart [Sachkonten] fehlgeschlagen!")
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
                If cmdDelKOE IsNot Nothing Then cmdDelKOE.Dispose()
            End Try
            ' Reloads the cost type list so the deleted entry disappears, and puts focus back on
            ' NUMMER for the next selection.
            L_HOLE_KA()
            NUMMER.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Sets which fields and function keys are usable for the current `ebene`. Level 1 is the
    ''' selection state, with F5, F6, F11 and F12 active and F7 ending the form. Any other level
    ''' displays the entry through L_ANZ, then either falls back to level 1 or locks the number
    ''' field for editing.
    ''' </summary>
    Private Sub L_SCHALTEN()

        NUMMER.Enabled = True
        KAANZ.Enabled = True
        If ebene = 1 Then
            F7.Text = "F7: Ende"
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True
        Else
            ' L_ANZ runs first because its DollarStatus result decides which key layout follows.
            L_ANZ(NUMMER.Value)
            If DollarStatus < 0 Then        ' B_ANZ liefert DollarStatus -1 bei einer Neuanlage [Fehler 522]

                F5.Enabled = True
                F6.Enabled = True
                F7.Text = "F7: Ende"
                F8.Enabled = False
                F11.Enabled = True
                F12.Enabled = True
                ' Resetting ebene lets BEZ_Enter see, through DollarStatus, that the switch to
                ' edit mode did not happen.
                ebene = 1

            Else                    ' ---> neue Position anlegen

                ' In edit mode the number and KAANZ are locked so the key of the entry cannot
                ' change while it is edited. F7 becomes a cancel key and F8 is enabled as the only
                ' other action.
                KAANZ.Enabled = False
                F7.Text = "F7: Abbruch"
                NUMMER.Enabled = False
                F5.Enabled = False
                F6.Enabled = False
                F7.Enabled = True
                F8.Enabled = True
                F11.Enabled = False
                F12.Enabled = False

            End If
        End If

    End Sub

#End Region


#Region "Form Messages"


#Region "Infragistics Handles"


#End Region


    ''' <summary>
    ''' Clearing DollarStatus on entry keeps a value left over from an earlier dialog from steering
    ''' later checks, such as the one in BEZ_Enter.
    ''' </summary>
    Private Sub NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUMMER.Enter
        DollarStatus = 0
        NUMMER.Appearance.ForeColor = FARBE_AKT_V
        NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nummer der Kostenart. Neuanlage einer Kostenart: Neue Nummer eingeben, dann mit 'Enter' auslösen!")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Escape and F7 both run the F7 button, whose label L_SCHALTEN sets to end or cancel. Enter,
    ''' Tab and Down confirm the typed number.
    ''' </summary>
    Private Sub NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NUMMER.KeyDown
        If e.KeyValue = Keys.Escape Or e.KeyValue = Keys.F7 Then
            F7.PerformClick()
        End If

        If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Tab Or e.KeyValue = Keys.Down Then

            ' An empty number is rejected with an error dialog, and the field keeps focus.
            If NUMMER.Value = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keine Kostenartennummer eingegeben!")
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

            ' Checks the number against eleven forbidden characters in a fixed order and reports
            ' only the first one found. For "A.1*" the dot is reported, the field is cleared and
            ' focus stays on NUMMER.
            Dim i As Integer = 0
            Dim s As String = "."
            For a = 0 To 10
                If a = 0 Then s = "."
                If a = 1 Then s = "*"
                If a = 2 Then s = "\"
                If a = 3 Then s = "Ü"
                If a = 4 Then s = "%"
                If a = 5 Then s = "#"
                If a = 6 Then s = "="
                If a = 7 Then s = "?"
                If a = 8 Then s = "<"
                If a = 9 Then s = ">"
                If a = 10 Then s = "|"
                i = NUMMER.Text.IndexOf(s)
                If i >= 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Kostenartennummer darf keinen '" & s & "' enthalten.")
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
                    NUMMER.Value = ""
                    NUMMER.Focus()
                    Exit Sub
                End If
            Next

            ' Remembers the number that was shown before this lookup, so it can be restored or
            ' used as the source for a new entry. If dtKABKOA has no row, the access throws and
            ' "1" is used instead.
            Dim KaNrWg As String = ""
            Try
                KaNrWg = iBSStr(dtKABKOA.Rows(0).Item("NUMMER")).Trim
            Catch myException As Exception
                KaNrWg = "1"
            End Try

            Dim cmdKABKOA_R As New Odbc.OdbcCommand
            Try
                cmdKABKOA_R.Connection = cnnPGMKAIBS
                ' Looks up the typed number in the current company, project and group. The result
                ' replaces dtKABKOA, which later reads of row 0 depend on.
                cmdKABKOA_R.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
                cmdKABKOA_R.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABKOA_R.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                cmdKABKOA_R.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = ZUGRU.Value
                cmdKABKOA_R.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER.Value
                cmdKABKOA_R.CommandType = CommandType.Text
                daKABKOA.SelectCommand = cmdKABKOA_R

                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)

                If dtKABKOA.Rows.Count = 0 Then                 ' existiert noch nicht --> alle anderen Daten sperren

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Kostenart '" & NUMMER.Value & "' ist nicht vorhanden!")
                    PutItemID(ASKText, "T1", "")
                    ' KaNrWg is the number shown before the lookup, so a new cost type "20"
                    ' entered while "5" is shown is offered as a copy of "5".
                    PutItemID(ASKText, "T2", "Soll sie aus der momentan angezeigten Kostenart '" & KaNrWg & "'erzeugt werden?")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Ja")
                    PutItemID(ASKText, "B1", "Nein")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")

                    DollarStatus = 0
                    ASK()
                    ' 2 is B1 "Nein": the previous number is put back and shown again, and focus
                    ' stays on NUMMER.
                    If DollarStatus = 2 Then
                        NUMMER.Value = KaNrWg
                        L_ANZ(KaNrWg)
                        NUMMER.Focus()
                        Exit Sub
                    Else
                        ' Any other answer, such as B0 "Ja", creates the new entry from KaNrWg.
                        L_ANL_NEU(KaNrWg)
                    End If

                Else
                    L_ANZ(NUMMER.Value)
                End If
            Catch myException As Exception
                Dim trace As StackTrace = New StackTrace()
                Dim kaFehler As New GL.Fehlermeldung(trace, myException, False, "")
            Finally
                If cmdKABKOA_R IsNot Nothing Then cmdKABKOA_R.Dispose()
            End Try

            ' Moving focus to BEZ runs BEZ_Enter, which switches the form to the editing level.
            BEZ.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Restores the NUMMER colours and clears the status text when the number field loses focus.
    ''' </summary>
    Private Sub NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUMMER.Leave
        NUMMER.Appearance.ForeColor = FARBE_WIF_V
        NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Entering BEZ from the selection level switches to level 2. If L_SCHALTEN reports a negative
    ''' DollarStatus, it has already gone back to level 1; the status is cleared and focus returns
    ''' to NUMMER without marking BEZ active.
    ''' </summary>
    Private Sub BEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        ' AKT_FELD records BEZ as the active field, and its colours switch to the active scheme.
        AKT_FELD = "BEZ"
        BEZ.Appearance.ForeColor = FARBE_AKT_V
        BEZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down and Enter move on to KBEZ, and Up keeps focus on BEZ. F16 acts like the F7 button; the
    ''' other listed keys are caught but do nothing.
    ''' </summary>
    Private Sub BEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BEZ.Focus()
            Case Keys.Down
                KBEZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KBEZ.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select
    End Sub


    ''' <summary>
    ''' Sets BEZ to the display colours rather than the colours NUMMER gets on leaving, and clears
    ''' the status text.
    ''' </summary>
    Private Sub BEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Leave
        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

End Class
