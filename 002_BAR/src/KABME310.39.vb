' Handles entry in the second value field E02, its operator field R02 and the following value
' field E03 of the KABME310 form, so the user can type a value, an operator and a further value.
' When an operator is typed at the end of E02, it is moved into R02 and focus moves on. Leaving
' E02 checks the number against sign, size and digit limits. An "=" in R02 clicks the F8 button in
' code, and arrow and Enter keys in E03 can lead there as well. Errors are reported by filling
' ASKText through PutItemID and calling ASK, after which the rejected field is emptied.
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when focus leaves E02 and first normalizes, then validates the typed number. On most
    ''' rejections it shows a message, empties E02 and puts focus back on it.
    ''' </summary>
    Private Sub E02_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles E02.Leave
        Dim LAEN1 As String
        Dim LAEN2 As Integer
        Dim LAEN3 As Decimal
        Dim TEXT As String
        Dim FELD() As String
        Dim VK As Integer
        Dim VV As Integer
        '*************************************************************************************
        '*  Eingabefeldnummer : 2        Rechenfeld
        '*  Feldart           : Zahl
        '*  Typ               : T30
        '*************************************************************************************
        BAR_Global.DollarStatus = 0
        If iBSStr(E02.Value).Trim() <> "" Then
            ' A leading comma gets a zero in front, so ",5" becomes "0,5". A sign directly before
            ' the comma is padded the same way, so "-,5" turns into "-0,5".
            If iBSStr(E02.Value).Trim().Substring(0, 1) = "," Then
                E02.Value = "0" + iBSStr(E02.Value).Trim()
            End If
            E02.Value = E02.Value.Replace("-,", "-0,")
            E02.Value = E02.Value.Replace("+,", "+0,")
        End If
        ' The loop body always ends in Exit Sub, so it runs at most once and acts as a test. If a
        ' letter stands between digits, the whole text is handed to L_ME_AW, and a negative
        ' DollarStatus afterwards (it was reset to 0 above) rejects the input. Such values return
        ' here and skip all the number checks below.
        Do While E02.Value Like "*#[A-Z]#*" = True Or E02.Value Like "*##[A-Z]#*" = True Or E02.Value Like "*###[A-Z]#*" = True Or E02.Value Like "*####[A-Z]#*" = True
            L_ME_AW(CStr(E02.Value))
            If BAR_Global.DollarStatus < 0 Then
                E02.Value = ""
                E02.Focus()
            End If
            Exit Sub
        Loop

        LAEN1 = E02.Value
        If LAEN1 = "" Then
            Exit Sub
        End If
        ' LAEN2 is the allowed number of digits before the comma, and LAEN3 is the largest value
        ' accepted.
        LAEN2 = 3
        LAEN3 = 999
        If LAEN1 <> "" Then
            ' A minus sign anywhere in the text rejects the value, so negative numbers never pass
            ' this field.
            If (LAEN1.IndexOf("-") >= 0) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben ein Minuszeichen eingegeben.")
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
                BAR_Global.DollarStatus = 0
                ASK()
                E02.Value = ""
                E02.Focus()
                Exit Sub
            End If
            ' The value read by iBSDec must not exceed 999, and the message quotes that limit to
            ' the user.
            If (iBSDec(LAEN1) > LAEN3) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben einen zu großen Werte eingegeben.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Maximalwert = " & LAEN3)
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
                BAR_Global.DollarStatus = 0
                ASK()
                E02.Value = ""
                E02.Focus()
                Exit Sub
            End If
        End If
        If LAEN1 <> "" Then
            ' Digit counts are only checked when a comma is present. After splitting on the comma,
            ' FELD(0) is the integer part and FELD(1) the fraction, so "12,3456" passes the first
            ' test (2 digits) and fails the second (4 > 3). Parts after a second comma are not
            ' examined.
            If (LAEN1.IndexOf(",") >= 0) Then
                TEXT = LAEN1
                FELD = TEXT.Split(",") '  zerlegt Text an dem Zeichen und schreibt es ins Array
                VK = LAEN2
                VV = 3
                ' Neither digit check exits. Both test the saved LAEN1 parts even after E02 has
                ' been emptied, so one entry can raise both messages, and the colour reset below
                ' still runs.
                If FELD(0).Length > VK Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben zuviele Vorkommastellen eingegeben.")
                    PutItemID(ASKText, "T1", "In diesem Feld sind nur '" & VK & "' Vorkommastellen erlaubt!")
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
                    BAR_Global.DollarStatus = 0
                    ASK()
                    E02.Value = ""
                    E02.Focus()
                End If
                If FELD(1).Length > VV Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben zuviele Nachkommastellen eingegeben.")
                    PutItemID(ASKText, "T1", "In diesem Feld sind nur '3' Stellen erlaubt!")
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
                    BAR_Global.DollarStatus = 0
                    ASK()
                    E02.Value = ""
                    E02.Focus()
                End If
            End If
        End If
        ' Restores the display colours and clears the status text once validation is done.
        E02.Appearance.ForeColor = FARBE_ANZ_V
        E02.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub E02_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles E02.ValueChanged
        Dim INT1 As Integer
        ' KeineTrigger is set just before this handler rewrites E02.Value itself. The nested event
        ' caused by that rewrite only clears the flag, so the shortened text is not split a second
        ' time.
        If KeineTrigger = True Then
            KeineTrigger = False
            Exit Sub
        End If
        ' Operators are only split off when FNR is 0 or 30; in that case F8 is enabled on every
        ' change.
        If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30 Then
            F8.Enabled = True
        Else
            Exit Sub
        End If
        INT1 = E02.Text.Length
        ' At least two characters are required, so a lone leading "+" or "-" stays in E02 as a
        ' sign; the minus is then refused on leaving. Example: "12+" puts "+" into R02, leaves
        ' "12" in E02 and moves to E03, and that focus change fires E02_Leave.
        If INT1 > 1 Then
            If E02.Text.Substring(INT1 - 1, 1) = "+" Or E02.Text.Substring(INT1 - 1, 1) = "-" Or E02.Text.Substring(INT1 - 1, 1) = "*" Or E02.Text.Substring(INT1 - 1, 1) = "/" Or E02.Text.Substring(INT1 - 1, 1) = "=" Then
                KeineTrigger = True
                R02.Value = E02.Text.Substring(INT1 - 1, 1)
                E02.Value = E02.Text.Substring(0, INT1 - 1)
                ' For "=" with CB_FOWI checked, F8 is clicked at once and input restarts at E01.
                ' Otherwise focus goes to R02, whose Enter handler clicks F8 when the value is
                ' "=".
                If R02.Value = "=" Then
                    If CB_FOWI.Checked = True Then
                        F8.PerformClick()
                        E01.Focus()
                        Exit Sub
                    End If
                    R02.Focus()
                Else
                    E03.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Highlights R02 with the active colours and names the field in the status line.
    ''' </summary>
    Private Sub R02_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles R02.Enter
        R02.Appearance.ForeColor = FARBE_AKT_V
        R02.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Rechenzeichen")
        Me.Refresh()
        ' Entering R02 while it already holds "=" clicks F8 immediately.
        If R02.Value = "=" Then
            F8.PerformClick()
        End If
    End Sub

    Private Sub R02_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R02.KeyDown
        ' Up returns to E02, and Down and Enter move on to E03. The other listed keys do nothing.
        Select Case e.KeyValue
            Case (Keys.Up)
                '  KeyCode = 38 Up-Arrow        (Pfeiltaste: Auf)
                E02.Focus()
            Case (Keys.Down)
                '  KeyCode = 40 Down-Arrow      (Pfeiltaste: Ab)
                E03.Focus()
            Case (Keys.Right)
                '  KeyCode = 39 Right-Arrow     (Pfeiltaste: Rechts)
            Case (Keys.Left)
                '  KeyCode = 37 Left-Arrow      (Pfeiltaste: Links)
            Case (Keys.PageDown)
                '  KeyCode = 34 Page Down       (Bild-ab-Taste)
            Case (Keys.Home)
                '  KeyCode = 36 Home            (Pos 1-Taste)
            Case (Keys.Enter)
                '  KeyCode = 13 Enter           (Eingabetaste)
                E03.Focus()
            Case (Keys.End)
                '  KeyCode = 35 End             (Ende-Taste)
            Case Else
        End Select 'Case
    End Sub

    ''' <summary>
    ''' Accepts +, -, *, /, ^, = or an empty value; anything else shows a message and empties R02,
    ''' without moving focus back. "^" can only get here by being typed into R02 directly, because
    ''' E02_ValueChanged does not split it off.
    ''' </summary>
    Private Sub R02_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles R02.Leave
        '*************************************************************************************
        '*  Eingabefeldnummer : 3        Rechenzeichen
        '*  Feldart           : Zeichen
        '*************************************************************************************
        If R02.Value <> "+" Then
            If R02.Value <> "-" Then
                If R02.Value <> "*" Then
                    If R02.Value <> "/" Then
                        If R02.Value <> "^" Then
                            If R02.Value <> "=" Then
                                If R02.Value <> "" Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Sie haben ein falsches Rechenzeichen eingegeben [Nur +,-,*,/,^ und = erlaubt].")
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
                                    BAR_Global.DollarStatus = 0
                                    ASK()
                                    R02.Value = ""
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        R02.Appearance.ForeColor = FARBE_ANZ_V
        R02.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' After "=", focus goes to the DD_KTR dropdown when tsm_KTR is checked and DD_KTR is
        ' visible; otherwise F8 is enabled and clicked.
        If R02.Value = "=" Then
            If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                DD_KTR.Focus()
            Else
                F8.Enabled = True
                F8.PerformClick()
            End If
        End If
    End Sub

    Private Sub E03_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles E03.Enter
        E03.Appearance.ForeColor = FARBE_AKT_V
        E03.Appearance.BackColor = FARBE_AKT_H
        ' The status line shows the text of B_V03 as the value of the variable.
        iBS_SetStatusText("Wert der Variablen: " & B_V03.Text)
        Me.Refresh()
    End Sub
    Private Sub E03_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles E03.KeyDown
        Select Case e.KeyValue
            Case (Keys.Up)
                '  KeyCode = 38 Up-Arrow        (Pfeiltaste: Auf)
                E02.Focus()
            Case (Keys.Down)
                '  KeyCode = 40 Down-Arrow      (Pfeiltaste: Ab)
                L_FO_AUF()
                If (iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30) Then
                    R03.Focus() 'keine Lagerplatzführung
                Else
                    ' With E04 hidden, DD_KTR comes first, then ADRESSE when tsm_TERM_ADR is
                    ' checked, and F8 is clicked only if neither applies. A visible E04 simply
                    ' receives focus.
                    If E04.Visible = False Then
                        If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                            DD_KTR.Focus()
                            Exit Sub 'Kateg.-Gruppe
                        End If
                        If tsm_TERM_ADR.Checked = True Then
                            ADRESSE.Focus()
                        Else
                            F8.Enabled = True
                            F8.PerformClick()
                        End If
                    Else
                        E04.Focus()
                    End If
                End If
            Case (Keys.Right)
                '  KeyCode = 39 Right-Arrow     (Pfeiltaste: Rechts)
            Case (Keys.Left)
                '  KeyCode = 37 Left-Arrow      (Pfeiltaste: Links)
            Case (Keys.PageDown)
                '  KeyCode = 34 Page Down       (Bild-ab-Taste)
            Case (Keys.Home)
                '  KeyCode = 36 Home            (Pos 1-Taste)
            Case (Keys.Enter)
                '  KeyCode = 13 Enter           (Eingabetaste)
                L_FO_AUF()
                ' Enter follows the same path as Down except that it never moves to ADRESSE. With
                ' E04 hidden and DD_KTR not offered, it clicks F8 even when tsm_TERM_ADR is
                ' checked.
                If (iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30) Then
                    R03.Focus() 'keine Lagerplatzführung
                Else
                    If E04.Visible = False Then
                        If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                            DD_KTR.Focus()
                            Exit Sub 'Kateg.-Gruppe
                        Else
                            F8.Enabled = True
                            F8.PerformClick()
                        End If
                    Else
                        E04.Focus()
                    End If
                End If
            Case (Keys.End)
                '  KeyCode = 35 End             (Ende-Taste)
            Case Else
        End Select 'Case
    End Sub

End Class
