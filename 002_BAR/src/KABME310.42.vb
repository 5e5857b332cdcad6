' Event handlers for the entry field E05, its operator field R05 and the checkbox CB_FH on this
' form. Leaving E05 pads a leading comma with "0". Values with a letter between digits go to
' L_ME_AW; other values are checked for a minus sign, a maximum of 999 and at most three digits on
' each side of the comma. Each failed check builds a dialog text with PutItemID, shows it with
' ASK, clears the field and refocuses it. Typing an operator at the end of E05 moves it into R05.
' That operator, or leaving R05 with "=", triggers F8 through PerformClick. KeineTrigger and
' DollarStatus are state shared with the rest of the class.
Imports GL

Partial Friend Class KABME310
	Inherits CYLARIA.ENTW.iBS.iBSForm

	Private Sub E05_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles E05.Leave
		' Status is reset before any check so a value left over from an earlier dialog or L_ME_AW
		' call cannot affect this pass.
		BAR_Global.DollarStatus = 0
		' Erstes Zeichen Komma? --- Dann Aufbereiten
		If iBSStr(E05.Value).Trim <> "" Then
			If iBSStr(E05.Value).Trim.Substring(0, 1) = "," Then
				E05.Value = "0" & iBSStr(E05.Value).Trim
			End If
			' Applied even without a leading comma, so "-,5" becomes "-0,5" and "+,5" becomes
			' "+0,5".
			E05.Value = E05.Value.Replace("-,", "-0,")
			E05.Value = E05.Value.Replace("+,", "+0,")
		End If
		' The body always exits after its first pass, so this acts as a single test. It matches
		' one to four digits, one character from A to Z, then another digit, e.g. "12A3". Such
		' values are handed to L_ME_AW, and the field is cleared only when DollarStatus comes back
		' negative.
		While E05.Value Like "*#[A-Z]#*" Or E05.Value Like "*##[A-Z]#*" Or E05.Value Like "*###[A-Z]#*" Or E05.Value Like "*####[A-Z]#*"
			Call L_ME_AW(E05.Value)
			If DollarStatus < 0 Then
				E05.Value = ""
				E05.Focus()
			End If
			Exit Sub
		End While

		' Leer Test
		Select Case LCase(E05.Value)
			' An empty value or a lone "." leaves without validation and without resetting the
			' field colours.
			Case "", "."
				Exit Sub
		End Select
		' AnzV only feeds the integer-digit message text; the check itself compares against 3
		' directly.
		Dim AnzV As Integer = 3
		Dim Aw As Decimal = 999.0
        'Prüfen Minuswert
        If iBSType(E05.Value) = "TEXT" Then
            If E05.Value.IndexOf("-") >= 0 Then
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
                DollarStatus = 0
                ASK()
                E05.Value = ""
                E05.Focus()
                Exit Sub
            End If
        End If
        ' Maximalwert prüfen
        If iBSDec(E05.Value) > Aw Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen zu großen Werte eingegeben.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Maximalwert = 999")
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
            E05.Value = ""
            E05.Focus()

        End If
        ' Stellen prüfen
        If iBSStr(E05.Value) <> "" Then
            If iBSStr(E05.Value).IndexOf(",") >= 0 Then
                ' Whenever the value contains a comma, Split returns at least two parts, so
                ' TempArray(1) exists; any parts after a second comma are not checked. Example:
                ' "1234,5" gives "1234" (4 > 3, rejected), and "12,3456" gives fraction "3456"
                ' (rejected). A sign counts toward the length, so "-123,5" yields "-123" and is
                ' rejected.
                Dim TempArray() As String = iBSStr(E05.Value).Split(",")
                If TempArray(0).Length > 3 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben zuviele Vorkommastellen eingegeben.")
                    PutItemID(ASKText, "T1", "In diesem Feld sind nur '" & CStr(AnzV) & "' Vorkommastellen erlaubt!")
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
                    E05.Value = ""
                    E05.Focus()
                End If
                If TempArray(1).Length > 3 Then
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
                    DollarStatus = 0
                    ASK()
                    E05.Value = ""
                    E05.Focus()
                End If
            End If
        End If
        ' Restores the normal display colours and clears the status line once validation is done.
        E05.Appearance.ForeColor = FARBE_ANZ_V
        E05.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub E05_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles E05.ValueChanged
        ' Assigning E05.Value inside this handler raises ValueChanged again. The flag, set just
        ' before that assignment, makes the nested call return at once and resets itself.
        If KeineTrigger = True Then
            KeineTrigger = False
            Exit Sub
        End If
        ' Only when FNR is 0 or 30 is F8 enabled and the operator split applied; otherwise typing
        ' in E05 does nothing here.
        If iBSInt(FNR.Value) = 0 Or iBSInt(FNR.Value) = 30 Then F8.Enabled = True Else Exit Sub
        Dim LPos As Integer = E05.Text.Length
        ' Requires at least two characters, so a sign typed as the first character stays in E05.
        ' Example: "12+" puts "+" into R05 and leaves "12" in E05.
        If LPos > 1 Then
            If E05.Text.Substring(LPos - 1, 1) = "+" Or E05.Text.Substring(LPos - 1, 1) = "-" Or E05.Text.Substring(LPos - 1, 1) = "*" Or E05.Text.Substring(LPos - 1, 1) = "/" Or E05.Text.Substring(LPos - 1, 1) = "=" Then
                KeineTrigger = True
                R05.Value = E05.Text.Substring(LPos - 1, 1)
                E05.Value = E05.Text.Substring(0, LPos - 1)
                ' "=" submits through F8 immediately. With CB_FOWI checked, focus then jumps back
                ' to E01; any other operator moves focus on to R05.
                If R05.Value = "=" Then
                    If CB_FOWI.Checked = True Then
                        F8.PerformClick()
                        E01.Focus()
                    Else
                        F8.PerformClick()
                    End If
                Else
                    R05.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub R05_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles R05.Enter
        R05.Appearance.ForeColor = FARBE_AKT_V
        R05.Appearance.BackColor = FARBE_AKT_H
		iBS_SetStatusText("Rechenzeichen")
        Me.Refresh()
        ' Entering R05 with an arithmetic operator already present calls L_KAB21310; "=" or an
        ' empty value does not.
        If R05.Value = "+" Or R05.Value = "-" Or R05.Value = "*" Or R05.Value = "/" Or R05.Value = "^" Then
            L_KAB21310("0", "")
        End If
    End Sub
    Private Sub R05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles R05.KeyDown
        ' Up returns to E05. Down and Enter both trigger F8 for any of the six accepted operators.
        ' The other listed keys are caught and ignored.
        Select Case e.KeyValue
            Case Keys.Up
                E05.Focus()
            Case Keys.Down
                If R05.Value = "+" Or R05.Value = "-" Or R05.Value = "*" Or R05.Value = "/" Or R05.Value = "^" Then
                    F8.Enabled = True
                    F8.PerformClick()
                End If
                If R05.Value = "=" Then
                    F8.Enabled = True
                    F8.PerformClick()
                End If
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                If R05.Value = "+" Or R05.Value = "-" Or R05.Value = "*" Or R05.Value = "/" Or R05.Value = "^" Then
                    F8.Enabled = True
                    F8.PerformClick()
                End If
                If R05.Value = "=" Then
                    F8.Enabled = True
                    F8.PerformClick()
                End If
            Case Keys.End
        End Select
    End Sub
    Private Sub R05_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles R05.Leave
        ' The five arithmetic operators, "=" and empty are accepted as they are; anything else
        ' shows a dialog and clears R05 without moving focus.
        Select Case R05.Value
            Case "+"
            Case "-"
            Case "*"
            Case "/"
            Case "^"
            Case "="
            Case ""
            Case Else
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
                DollarStatus = 0
                ASK()
                R05.Value = ""

        End Select
        R05.Appearance.ForeColor = FARBE_ANZ_V
        R05.Appearance.BackColor = FARBE_ANZ_H
		iBS_SetStatusText("")
        Me.Refresh()
        ' On "=", focus goes to DD_KTR when tsm_KTR is checked and DD_KTR is visible, so that
        ' entry can be filled before submitting; otherwise F8 is clicked directly.
        If R05.Value = "=" Then
            If tsm_KTR.Checked And DD_KTR.Visible = True Then
                DD_KTR.Focus()
            Else
                F8.Enabled = True
                F8.PerformClick()
            End If
        End If

    End Sub
    Private Sub CB_FH_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_FH.MouseHover
        ' Hover colour is given as ARGB (opaque light cyan); leaving restores an opaque light
        ' orange.
        CB_FH.BackColor = System.Drawing.Color.FromArgb(255, 192, 255, 255)
    End Sub
    Private Sub CB_FH_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_FH.MouseLeave
        CB_FH.BackColor = System.Drawing.Color.FromArgb(255, 255, 224, 192)
    End Sub
    Private Sub CB_FH_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_FH.Enter
		iBS_SetStatusText("Aktiviert: Bei der Formelaktivierung mit '#xx' wird die REB Formel aufgerufen, ansonsten die Formel der eigenen Formelsammlung.")
        Me.Refresh()
    End Sub
End Class
