' Handles leaving the address field and the keys and focus of field E01 on this form. On leave,
' input shaped as one to four digits, a letter and a digit is normalised and checked against table
' KABMED for the current firm and project. If that address is taken, the next one is offered. Any
' other input is read as a number, and the highest stored address in its range goes to L_ADR_PLUS.
' Every message uses one protocol: text is built into BAR_Global.ASKText with PutItemID,
' DollarStatus is set to 0, ASK is called, and DollarStatus is then read back as the answer.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Checks the address when focus leaves the field, then either hands it on or moves focus to
    ''' the next step of entry.
    ''' </summary>
    Private Sub ADRESSE_Leave(sender As Object, e As EventArgs) Handles ADRESSE.Leave
        BAR_Global.ASKText = ""
        ' Clicking F11 does not end the routine, so the checks below still run on ADRESSE.Value as
        ' it stands afterwards.
        If ADRESSE.Value = "" Or ADRESSE.Value = "0000A0" Then
            F11.PerformClick()
        End If
        ADRESSE.ForeColor = BAR_Global.FARBE_WIF_V
        ADRESSE.BackColor = BAR_Global.FARBE_WIF_H

        Me.iBS_SetStatusText("")
        ' In Like, # is one digit and [A-Z] one letter, so 7B2, 12B3 and 1234B3 match. Inputs such
        ' as 12345B3 or 12B fall to the numeric branch.
        If ADRESSE.Value Like "#[A-Z]#" = True Or ADRESSE.Value Like "##[A-Z]#" = True _
            Or ADRESSE.Value Like "###[A-Z]#" = True Or ADRESSE.Value Like "####[A-Z]#" = True Then
            ' Kept for the message, because the check below reads ADRESSE.Value only after
            ' L_ADR_NORM has run.
            Dim EingabeAdresse As String = ADRESSE.Value
            Call L_ADR_NORM()
            ' A result of 0000A0 after normalising counts as not plausible. Only an OK message is
            ' shown, and this branch does nothing else.
            If ADRESSE.Value = "0000A0" Then
                BAR_Global.ASKText = ""
                ' T0 to T5 are text lines and B0 to B5 button captions, blank where unused.
                ' DollarStatus is reset before ASK, so its value afterwards comes from this
                ' dialog.
                PutItemID(BAR_Global.ASKText, "T0", "Die eingegebene Adresse '" & EingabeAdresse & "' ist nicht plausibel!")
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
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                ASK()
            Else
                ' The duplicate check runs only while AktuelleAdresse is empty. Otherwise control
                ' goes straight to the routing after this block.
                If AktuelleAdresse = "" Then

                    ' The ? marks are bound by position in the order FIRMA, PROJEKT, ADRESSE, so
                    ' the order of the Add calls must match the query.
                    Dim cmdKABMED As New OdbcCommand()
                    cmdKABMED.Parameters.Clear()
                    Try
                        cmdKABMED.Connection = cnnPGMKAIBS
                        cmdKABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                        cmdKABMED.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABMED.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        cmdKABMED.Parameters.Add("ADRESSE", OdbcType.Char).Value = ADRESSE.Value
                        cmdKABMED.CommandType = CommandType.Text
                        daKABMED.SelectCommand = cmdKABMED
                        dtKABMED = New DataTable()
                        daKABMED.Fill(dtKABMED)

                        If dtKABMED.Rows.Count > 0 Then
                            ' Keeps the first five characters and adds one to the last digit, e.g.
                            ' 0012B3 gives 0012B4, and 9 wraps to 0. This assumes a normalised value of four digits,
                            ' a letter and a digit.
                            Dim NeueAdresse As String = ADRESSE.Value.substring(0, 5) & ((iBSInt(ADRESSE.Value.substring(5, 1)) + 1) Mod 10).ToString("0")
                            BAR_Global.ASKText = ""
                            PutItemID(BAR_Global.ASKText, "T0", "An der neuen Adresse '" & ADRESSE.Value & "' befindet sich bereits ein Ansatz!")
                            PutItemID(BAR_Global.ASKText, "T1", "")
                            PutItemID(BAR_Global.ASKText, "T2", "")
                            PutItemID(BAR_Global.ASKText, "T3", "")
                            PutItemID(BAR_Global.ASKText, "T4", "")
                            PutItemID(BAR_Global.ASKText, "T5", "")

                            PutItemID(BAR_Global.ASKText, "B0", "Anzeigen")
                            PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
                            PutItemID(BAR_Global.ASKText, "B2", "'" & NeueAdresse & "' verwenden.")
                            PutItemID(BAR_Global.ASKText, "B3", "")
                            PutItemID(BAR_Global.ASKText, "B4", "")
                            PutItemID(BAR_Global.ASKText, "B5", "")
                            PutItemID(BAR_Global.ASKText, "BI", "W")
                            BAR_Global.DollarStatus = 0
                            ASK()
                            ' Status 2 clears the field and leaves, and Exit Sub inside Try still
                            ' runs Finally. Status 3 tries NeueAdresse. Any other answer calls
                            ' L_ME_AE91 with the address entered.
                            If BAR_Global.DollarStatus = 2 Then
                                ADRESSE.Value = ""
                                Exit Sub
                            ElseIf BAR_Global.DollarStatus = 3 Then
                                ' Reuses the same command with its parameters cleared to look up
                                ' NeueAdresse.
                                cmdKABMED.Parameters.Clear()
                                Try
                                    cmdKABMED.Connection = cnnPGMKAIBS
                                    cmdKABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                                    cmdKABMED.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                                    cmdKABMED.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                                    cmdKABMED.Parameters.Add("ADRESSE", OdbcType.Char).Value = NeueAdresse
                                    cmdKABMED.CommandType = CommandType.Text
                                    daKABMED.SelectCommand = cmdKABMED
                                    dtKABMED = New DataTable()
                                    daKABMED.Fill(dtKABMED)

                                    ' Only one step ahead is tried. If NeueAdresse is taken as
                                    ' well, the field is cleared and no further address is
                                    ' offered.
                                    If dtKABMED.Rows.Count = 0 Then
                                        ADRESSE.Value = NeueAdresse
                                    Else
                                        BAR_Global.ASKText = ""
                                        PutItemID(BAR_Global.ASKText, "T0", "An der neuen Adresse '" & NeueAdresse & "' befindet sich ebenfalls ein Ansatz!")
                                        PutItemID(BAR_Global.ASKText, "T1", "")
                                        PutItemID(BAR_Global.ASKText, "T2", "")
                                        PutItemID(BAR_Global.ASKText, "T3", "")
                                        PutItemID(BAR_Global.ASKText, "T4", "")
                                        PutItemID(BAR_Global.ASKText, "T5", "")

                                        PutItemID(BAR_Global.ASKText, "B0", "Abbruch")
                                        PutItemID(BAR_Global.ASKText, "B1", "")
                                        PutItemID(BAR_Global.ASKText, "B2", "")
                                        PutItemID(BAR_Global.ASKText, "B3", "")
                                        PutItemID(BAR_Global.ASKText, "B4", "")
                                        PutItemID(BAR_Global.ASKText, "B5", "")
                                        PutItemID(BAR_Global.ASKText, "BI", "W")
                                        BAR_Global.DollarStatus = 0
                                        ASK()
                                        ADRESSE.Value = ""
                                        Exit Sub
                                    End If
                                Catch ex As Exception
                                    ' The error goes to Fehlermeldung with the stack trace.
                                    ' Because it is caught here, the routine still goes on to
                                    ' L_AUF_MIT.
                                    Dim FM As New Fehlermeldung(New StackTrace, ex)
                                Finally
                                    cmdKABMED.Dispose()
                                End Try
                            Else
                                Call L_ME_AE91(ADRESSE.Value)
                            End If
                            ' Reached after every answer except status 2 and a second taken
                            ' address, so it runs with the address now in the field.
                            Call L_AUF_MIT()
                        End If
                    Catch ex As Exception
                        Dim FM As New Fehlermeldung(New StackTrace, ex)
                    Finally
                        cmdKABMED.Dispose()
                    End Try
                End If
                ' Also runs when the duplicate check was skipped or found no row. If B_ADRESSE
                ' shows LB_Adresse and BglA is False, L_ME_AE91 gets the address. Otherwise the
                ' address becomes AdressePlus1 and focus moves on.
                If B_ADRESSE.Text = LB_Adresse And BglA = False Then
                    Call L_ME_AE91(ADRESSE.Value)
                Else
                    AdressePlus1 = ADRESSE.Value
                    ' With tsm_TERM_ADR checked, F8 is clicked at once; otherwise the user
                    ' continues in TERM.
                    If tsm_TERM_ADR.Checked = True Then
                        F8.Focus()
                        F8.PerformClick()
                    Else
                        TERM.Focus()
                    End If
                End If
            End If
        Else
            ' Not in address form, so the input is read as a bare number. The search runs over
            ' that number's range, e.g. 12 searches 0012A0 to 0012Z9. Descending order puts the
            ' highest existing address in the first row.
            Dim cmdKABMED As New OdbcCommand()
            cmdKABMED.Parameters.Clear()
            Try
                cmdKABMED.Connection = cnnPGMKAIBS
                cmdKABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE >= ? AND ADRESSE <= ? ORDER BY ADRESSE DESC"
                cmdKABMED.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABMED.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                ' Both bounds share one parameter name, but ODBC binds them by position, lower
                ' bound first. The number is padded to four digits, e.g. 7 gives 0007A0 and
                ' 0007Z9.
                cmdKABMED.Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSInt(ADRESSE.Value).ToString("0000") & "A0"
                cmdKABMED.Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSInt(ADRESSE.Value).ToString("0000") & "Z9"
                cmdKABMED.CommandType = CommandType.Text
                daKABMED.SelectCommand = cmdKABMED
                dtKABMED = New DataTable()
                daKABMED.Fill(dtKABMED)

                If dtKABMED.Rows.Count > 0 Then
                    ' Row 0 is the highest address in range because of the descending order, e.g.
                    ' 0012C4 ahead of 0012A0. L_ADR_PLUS then works from AdressePlus1.
                    AdressePlus1 = iBSStr(dtKABMED.Rows(0).Item("ADRESSE")).Trim
                    Call L_ADR_PLUS()
                Else
                    BAR_Global.ASKText = ""
                    ' T0 shows the input as typed, while T2 shows the padded address the field is
                    ' set to.
                    PutItemID(BAR_Global.ASKText, "T0", "Keine weitere Adresse im Bereich '" & ADRESSE.Value & "' gefunden!")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "Die Adresse wird auf: '" & iBSInt(ADRESSE.Value).ToString("0000") & "A0' gesetzt.")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    ASK()

                    ' With no stored address, the field falls back to the first address of the
                    ' range, e.g. 12 gives 0012A0. AdressePlus1 is set to match before leaving.
                    ADRESSE.Value = iBSInt(ADRESSE.Value).ToString("0000") & "A0"
                    AdressePlus1 = ADRESSE.Value
                    Exit Sub
                End If
            Catch ex As Exception
                ' Errors are reported through Fehlermeldung, and AdressePlus1 and the field stay
                ' as they were.
                Dim FM As New Fehlermeldung(New StackTrace, ex)
            Finally
                cmdKABMED.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Marks E01 as active and shows the variable's value from B_V01 in the status line. Refresh
    ''' redraws the form at once.
    ''' </summary>
    Private Sub E01_Enter(sender As Object, e As EventArgs) Handles E01.Enter
        F7.Text = "F7:Abbruch"

        E01.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        E01.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        Me.iBS_SetStatusText("Wert der Variablen: " & B_V01.Text)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Moves focus onward from E01. Down and Enter first call L_FO_AUF and then choose the next
    ''' control from the value FNR has after that call.
    ''' </summary>
    Private Sub E01_KeyDown(sender As Object, e As KeyEventArgs) Handles E01.KeyDown
        Select Case e.KeyValue
            ' Focus is set to E01 itself, so the Up key leaves focus where it is.
            Case Keys.Up   'Pfeil nach oben
                E01.Focus()
            Case Keys.Down 'Pfeil nach unten
                Call L_FO_AUF()
                ' FNR of 0 sends focus to R01. Otherwise E02 is next if visible. If E02 is hidden,
                ' the fallbacks are tried in order: DD_KTR, then ADRESSE, then F8.
                If iBSInt(FNR.Value) = 0 Then
                    R01.Focus()
                Else
                    If E02.Visible = False Then
                        ' DD_KTR is used only when tsm_KTR is checked and the list is visible. If
                        ' it is hidden, control falls through to the ADRESSE or F8 choice.
                        If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                            DD_KTR.Focus()
                        ElseIf tsm_TERM_ADR.Checked = True Then
                            ADRESSE.Focus()
                        Else
                            ' F8 is enabled before the click, since a click on a disabled button
                            ' raises no Click event.
                            F8.Enabled = True
                            F8.PerformClick()
                        End If
                    Else
                        E02.Focus()
                    End If
                End If
            ' These keys have no action in this field.
            Case Keys.Right 'Pfeil nach rechts
            Case Keys.Left 'Pfeil nach links
            Case Keys.PageDown 'Pagedown-Taste
            Case Keys.Home 'Pos 1-Taste
            Case Keys.Enter
                Call L_FO_AUF()
                ' Unlike Down, Enter treats FNR 20 and 30 like 0 and never routes to DD_KTR or
                ' ADRESSE.
                If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 20 Or iBSInt(FNR.Value) = 30 Then
                    R01.Focus()
                Else
                    If E02.Visible = False Then
                        F8.Enabled = True
                        F8.PerformClick()
                    Else
                        E02.Focus()
                    End If
                End If
            Case Keys.End 'Ende-Taste
        End Select
    End Sub

End Class
