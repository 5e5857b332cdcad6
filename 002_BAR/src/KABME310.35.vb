' Handles focus and key events for the KZ, FNR and TERM entry fields of this partial KABME310
' form. KZ_Leave checks the line code and turns a digit 0-9 into a comment line whose text comes
' from the matching tst_T control. FNR_Leave accepts only a fixed set of formula numbers and
' passes valid ones to L_FO_ANZ. The F7 caption acts as shared state: FNR_Leave sets it to
' F7:Abbruch, FNR_Enter reads it to choose between enabling F8 and calling L_EIN_INI, and
' TERM_Enter sets it to F7:Ende when TERM is empty. Messages are built in ASKText through
' PutItemID and then shown by ASK.
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Resets KZ to display colours before any check, so the highlight is cleared even when the
    ''' code is rejected.
    ''' </summary>
    Private Sub KZ_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KZ.Leave
        KZ.ForeColor = FARBE_ANZ_V
        KZ.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        ' An empty code is allowed and left as it is.
        If KZ.Value = "" Then
            Exit Sub
        End If

        ' Digit n picks the user text in tst_Tn, makes the line a comment and copies the text.
        ' Clipboard.SetText throws on an empty string, so with an empty tst_T3 the input "3"
        ' leaves KZ as "*" and TERM empty. The exception is swallowed, and control falls through
        ' to the "*" branch below, which accepts the line.
        Try
            If KZ.Value = "1" Then
                KZ.Value = "*"
                TERM.Value = tst_T1.Text
                Clipboard.SetText(TERM.Value)
                Exit Sub
            ElseIf KZ.Value = "2" Then
                KZ.Value = "*"
                TERM.Value = tst_T2.Text
                Clipboard.SetText(TERM.Value)
                Exit Sub
            ElseIf KZ.Value = "3" Then
                KZ.Value = "*"
                TERM.Value = tst_T3.Text
                Clipboard.SetText(TERM.Value)
                Exit Sub
            ElseIf KZ.Value = "4" Then
                KZ.Value = "*"
                TERM.Value = tst_T4.Text
                Clipboard.SetText(TERM.Value)
                Exit Sub
            ElseIf KZ.Value = "5" Then
                KZ.Value = "*"
                TERM.Value = tst_T5.Text
                Clipboard.SetText(TERM.Value)
                Exit Sub
            ElseIf KZ.Value = "6" Then
                KZ.Value = "*"
                TERM.Value = tst_T6.Text
                Clipboard.SetText(TERM.Value)
                Exit Sub
            ElseIf KZ.Value = "7" Then
                KZ.Value = "*"
                TERM.Value = tst_T7.Text
                Clipboard.SetText(TERM.Value)
                Exit Sub
            ElseIf KZ.Value = "8" Then
                KZ.Value = "*"
                TERM.Value = tst_T8.Text
                Clipboard.SetText(TERM.Value)
                Exit Sub
            ElseIf KZ.Value = "9" Then
                KZ.Value = "*"
                TERM.Value = tst_T9.Text
                Clipboard.SetText(TERM.Value)
                Exit Sub
            ElseIf KZ.Value = "0" Then
                KZ.Value = "*"
                TERM.Value = tst_T0.Text
                Clipboard.SetText(TERM.Value)
                Exit Sub
            End If

        Catch ex As Exception

        End Try
        ' Codes *, H, Z and P are accepted with no action; TERM_Enter's status text names them
        ' comment, help line, subtotal and position sum. S is accepted only when SchmeOK is True,
        ' and any other value such as "X" is rejected.
        If KZ.Value = "*" Then
        ElseIf KZ.Value = "H" Then
        ElseIf KZ.Value = "Z" Then
        ElseIf KZ.Value = "P" Then
        ElseIf KZ.Value = "S" Then
            ' Informational dialog, marked BI "I"; the unknown-code dialog below uses "W" instead.
            If SchmeOK = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Option für Schätzmengen ist im Projekt nicht gesetzt!")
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
                ' DollarStatus is set to 0 before every ASK call in these handlers.
                DollarStatus = 0
                Call ASK()
                ' Clearing KZ keeps the refused code from staying on the line.
                KZ.Value = ""
            End If

        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Das eingegebene Kennzeichen '" & KZ.Value & "' ist nicht vorhanden!")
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
            Call ASK()
            KZ.Value = ""
        End If
    End Sub

    Private Sub FNR_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FNR.Enter
        ' While StartMerker is True, all FNR handlers return at once.
        If StartMerker = True Then
            Exit Sub
        End If

        ' FNR_Leave sets F7:Abbruch after accepting a formula, so coming back to FNR then only
        ' enables F8; otherwise L_EIN_INI first initialises the input.
        If F7.Text = "F7:Abbruch" Then
            F8.Enabled = True
        Else
            Call L_EIN_INI()
        End If

        FNR.ForeColor = FARBE_AKT_V
        FNR.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Formelnummer. Eine Liste der vorhandenen Formeln erhalten Sie über Strg+G.")
    End Sub

    Private Sub FNR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FNR.KeyDown
        If StartMerker = True Then
            Exit Sub
        End If

        ' Raw key codes: 38 Up, 40 Down, 33 PageUp, 34 PageDown, 13 Enter. The other listed codes
        ' do nothing.
        Select Case e.KeyValue
            Case 38     ' Pfeil hoch
                If tsm_RF_REB.Checked Then
                    FAKTOR.Focus()
                Else
                    KZ.Focus()
                End If
            Case 40
                TERM.Focus()
            Case 39     ' Pfeil rechts
            Case 37
            Case 34     ' F6 Page Down
                ' The button is tinted and the form repainted, then a 10 ms pause lets the tint
                ' show before PerformClick runs its handler. Afterwards the colour is restored and
                ' focus goes back to FNR.
                F6.BackColor = F8Farbe
                Me.Refresh()
                Threading.Thread.Sleep(10)
                F6.PerformClick()
                F6.BackColor = F8_FARBE_H
                FNR.Focus()
            Case 33     ' F5 Page Up
                F5.BackColor = F8Farbe
                Me.Refresh()
                Threading.Thread.Sleep(10)
                F5.PerformClick()
                F5.BackColor = F8_FARBE_H
                FNR.Focus()
            Case 36
            Case 35
            Case 13
                TERM.Focus()
            Case 127

        End Select
    End Sub

    Private Sub FNR_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FNR.Leave
        If StartMerker = True Then
            Exit Sub
        End If

        FNR.ForeColor = FARBE_ANZ_V
        FNR.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        If FNR.Value = "" Then
            Exit Sub
        End If

        ' Each empty ElseIf body lets its numbers fall through to the acceptance code below: 0-9,
        ' 15, 20-23, 25 and 30. For example, "22" passes 19 < 22 < 24. 91 only moves to TERM and
        ' skips that code. Any other number, such as 24, shows a warning, clears FNR and keeps
        ' focus there.
        If iBSInt(FNR.Value) >= 0 And iBSInt(FNR.Value) < 10 Then
        ElseIf iBSInt(FNR.Value) = 15 Then
        ElseIf iBSInt(FNR.Value) > 19 And iBSInt(FNR.Value) < 24 Then
        ElseIf iBSInt(FNR.Value) = 25 Then
        ElseIf iBSInt(FNR.Value) = 30 Then
        ElseIf iBSInt(FNR.Value) = 91 Then
            TERM.Focus()
            Exit Sub
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Die eingegebene Formel '" & FNR.Value & "' ist 'noch' nicht vorhanden!")
            PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater.")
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
            Call ASK()
            FNR.Value = ""
            FNR.Focus()
            Exit Sub
        End If

        ' FNR_Enter reads this caption, and LetzteFormel stores the formula before L_FO_ANZ is
        ' called with it and an empty second argument.
        F7.Text = "F7:Abbruch"
        LetzteFormel = FNR.Value

        L_FO_ANZ(FNR.Value, "")

    End Sub


    Private Sub TERM_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TERM.Enter
        ' Entering TERM shows MEANZ, hides PIBOX, disables PIBOX_LOE and unchecks PIBOX_ANZ.
        Me.MEANZ.Show()
        Me.PIBOX.Hide()
        Me.PIBOX_LOE.Enabled = False
        Me.PIBOX_ANZ.Checked = False

        ' RBANZ is hidden and tsb_RB is unchecked together, so the two stay in step.
        If RBANZ.Visible = True Then
            RBANZ.Visible = False
            tsb_RB.Checked = False
        End If

        ' L_EIN_INI runs on every entry, and AKT_FELD records TERM as the active field.
        L_EIN_INI()
        AKT_FELD = "TERM"
        TERM.ForeColor = FARBE_AKT_V
        TERM.BackColor = FARBE_AKT_H

        ' KZ is "*" for explicit comments and also after a digit code in KZ_Leave, and either case
        ' selects the 56-character comment hint.
        If KZ.Value = "*" Then
            iBS_SetStatusText("Kommentar, max. 56 Stellen [/=Bisherige Kommentare anzeigen]")
        Else
            iBS_SetStatusText("Rechenansatz, max. 228 Stellen [*=Kommentar, H=Hilfsrechenzeile, Z=Zwischensumme, P=Positionssumme][#xx=Formel xx aufrufen.][+1,+2...=Benutzertext 1,2,...,9,0 aufrufen][/=Bisherige Kommentare anzeigen]")
        End If

        ' An empty BLATT gets a default whose width depends on tst_LBNR: 2 gives "01", 3 gives
        ' "001", and any other value gives "0001".
        If BLATT.Value = "" Then
            BLATT.Value = "0001"
            If iBSInt(tst_LBNR.Text) = 2 Then
                BLATT.Value = "01"
            ElseIf iBSInt(tst_LBNR.Text) = 3 Then
                BLATT.Value = "001"
            End If
        End If

        ' An empty TERM sets F7 to F7:Ende, replacing the F7:Abbruch set in FNR_Leave.
        If TERM.Value = "" Then
            F7.Text = "F7:Ende"
        End If

        F8.Enabled = True
    End Sub

End Class
