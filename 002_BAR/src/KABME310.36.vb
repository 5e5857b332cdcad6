' Handles keyboard, text and focus events for the entry field TERM and its neighbours DD_KTR and
' ADRESSE. TERM takes a formula reference starting with "#", a comment line when KZ is "*", or an
' arithmetic entry. An arithmetic entry is normalised on Tab, Enter or F8: zeros go before commas,
' dots become commas, plain numbers are rounded to nako decimals, and a trailing "=" is added.
' Focus then moves to DD_KTR or ADRESSE when their menu options are checked; otherwise F8 is
' clicked. KeineTrigger shared between the handlers stops TERM_TextChanged from reacting while
' KeyDown rewrites TERM.
Imports Infragistics.Win.UltraWinEditors
Imports System.Windows.Forms
Imports GL.GLModule
Imports GL.Subs
Imports GL.UFModule
Imports System.Text

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Standards"
    ''' <summary>
    ''' Arrow keys move focus and PageUp/PageDown click F5/F6. Only Tab, Enter and F8 set the flag
    ''' that lets the processing after the Select run; every other key exits at the flag check.
    ''' </summary>
    Private Sub TERM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TERM.KeyDown
        Dim BuchungErwünscht As Boolean = False
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                ' Up goes back to FNR when tsm_RF_REB is checked, otherwise to KZ.
                If tsm_RF_REB.Checked = True Then
                    FNR.Focus()
                Else
                    KZ.Focus()
                End If
            Case System.Windows.Forms.Keys.Down
                ' Down uses the same routing chain as a finished entry, so it can also trigger F8.
                If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                    DD_KTR.Focus()
                ElseIf tsm_TERM_ADR.Checked = True Then
                    ADRESSE.Focus()
                Else
                    F8.PerformClick()
                End If
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageUp
                ' The button is recoloured and the form repainted, with a 10 ms pause, so the
                ' highlight is visible before the click runs; the colour is restored afterwards.
                F5.BackColor = F8Farbe
                Me.Refresh()
                Threading.Thread.Sleep(10)
                F5.PerformClick()
                F5.BackColor = F8_FARBE_H
            Case System.Windows.Forms.Keys.PageDown
                F6.BackColor = F8Farbe
                Me.Refresh()
                Threading.Thread.Sleep(10)
                F6.PerformClick()
                F6.BackColor = F8_FARBE_H
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.End
            Case System.Windows.Forms.Keys.Tab
                BuchungErwünscht = True
            Case System.Windows.Forms.Keys.Enter
                BuchungErwünscht = True
            Case System.Windows.Forms.Keys.F16
            Case System.Windows.Forms.Keys.F8
                BuchungErwünscht = True
        End Select
        ' Nothing is processed unless one of the flagged keys was pressed and TERM holds text.
        If BuchungErwünscht = False Or TERM.Value = "" Then Exit Sub
        ' Text of two or more characters that starts with something other than a digit, an
        ' operator, "(" or "#" is treated as a comment: an empty KZ becomes "*". For example,
        ' "Wand" with empty KZ switches to comment mode, while "5" or "(3" do not.
        If TERM.TextLength > 1 Then
            If TERM.Text.Substring(0, 1) >= "0" And TERM.Text.Substring(0, 1) <= "9" Then
            ElseIf TERM.Text.Substring(0, 1) = "+" Or TERM.Text.Substring(0, 1) = "-" Or TERM.Text.Substring(0, 1) = "*" Or TERM.Text.Substring(0, 1) = "/" Or TERM.Text.Substring(0, 1) = "(" Then
            Else
                If KZ.Value = "" And TERM.Text.Substring(0, 1) <> "#" Then KZ.Value = "*"
            End If
        End If
        If iBSStr(TERM.Value).Trim <> "" Then
            ' A leading comma gets a zero in front, so ",5" becomes "0,5".
            If iBSStr(TERM.Value).Trim.Substring(0, 1) = "," Then TERM.Value = "0" & iBSStr(TERM.Value).Trim
            ' A zero is inserted after each operator, colon or bracket that is followed directly
            ' by a comma, so "3*,5" becomes "3*0,5".
            Dim SBT As New Text.StringBuilder
            SBT.Append(iBSStr(TERM.Value).Trim)
            SBT.Replace("+,", "+0,")
            SBT.Replace("-,", "-0,")
            SBT.Replace("*,", "*0,")
            SBT.Replace("/,", "/0,")
            SBT.Replace(":,", ":0,")
            SBT.Replace("(,", "(0,")
            SBT.Replace("),", ")0,")
            TERM.Value = SBT.ToString
        End If
        Dim HHH As String = TERM.Value

        ' A "#" prefix selects a formula. A lone "#" only clicks F4. Otherwise the rest of the
        ' text goes to FNR, is kept in LetzteFormel and is passed to L_FO_ANZ; for example "#12"
        ' loads "12".
        If HHH.Substring(0, 1) = "#" Then

            Dim TXT_LEN As Integer = HHH.Length
            If TXT_LEN = 1 Then F4.PerformClick() : Exit Sub

            FNR.Value = HHH.Substring(1, TXT_LEN - 1)
            LetzteFormel = FNR.Value
            L_FO_ANZ(FNR.Value, "")

        ElseIf KZ.Value = "*" Then
            ' In comment mode the text is left unchanged and only the focus routing runs.
            If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                DD_KTR.Focus()

            ElseIf tsm_TERM_ADR.Checked = True Then
                ADRESSE.Focus()

            Else
                F8.PerformClick()

            End If
        Else
            If TERM.Value <> "" Then
                ' KeineTrigger stays set while TERM is rewritten below, so TERM_TextChanged
                ' returns at once. It is cleared again before focus moves on.
                KeineTrigger = True
                ' Punkt statt Komma -> Komma
                Dim INDX As Integer
                If HHH.IndexOf(".") >= 0 Then
                    Try
                        HHH = HHH.Replace(".", ",")
                        TERM.Value = HHH
                    Catch ex As Exception
                    End Try
                End If

                ' IndexOf returns -1 for each missing character, so INDX is 6 exactly when none of
                ' + - * / occurs. Any operator that is present raises the sum; for example "12,5"
                ' gives 6 and "3*4" gives 8.
                INDX = 10 + HHH.IndexOf("+") + HHH.IndexOf("-") + HHH.IndexOf("*") + HHH.IndexOf("/")
                ' Only a plain, non-zero number is reformatted. nako 0 gives no decimals, 1 and 2
                ' give that many, and any other value gives three.
                If INDX = 6 And iBSDec(HHH) <> 0 Then
                    If nako = 0 Then
                        TERM.Value = iBSDec(HHH).ToString("########0")
                    ElseIf nako = 1 Then
                        TERM.Value = iBSDec(HHH).ToString("########0.0")
                    ElseIf nako = 2 Then
                        TERM.Value = iBSDec(HHH).ToString("########0.00")
                    Else
                        TERM.Value = iBSDec(HHH).ToString("########0.000")
                    End If
                End If

                ' An "=" is appended when missing, so "3*4" is stored as "3*4=". The check uses
                ' HHH because the numeric formatting above never adds "=".
                If HHH.IndexOf("=") < 0 Then TERM.Value = TERM.Value & "="
                KeineTrigger = False
                ' Same routing as above: the cost carrier dropdown first, then the address, else
                ' F8 directly.
                If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                    DD_KTR.Focus()

                ElseIf tsm_TERM_ADR.Checked = True Then
                    ADRESSE.Focus()

                Else
                    F8.PerformClick()

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the display colours and clears the status line. Dots become commas only for
    ''' non-comment entries, so comment text keeps its dots.
    ''' </summary>
    Private Sub TERM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TERM.Leave
        TERM.ForeColor = FARBE_ANZ_V
        TERM.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        If TERM.Value <> "" And KZ.Value <> "*" Then
            Try
                TERM.Value = TERM.Value.replace(".", ",")
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Every dialog in this file fills ASKText with T0–T5 text lines, B0–B5 buttons and a BI
    ''' letter, resets DollarStatus to 0 and then calls ASK. Here an empty H_POS rejects any input
    ''' and clears TERM; that clearing raises this event again, which returns at the empty check.
    ''' </summary>
    Private Sub TERM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TERM.TextChanged
        If KeineTrigger Then Exit Sub
        If TERM.Value = "" Then Exit Sub
        If H_POS.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für eine Stufe [Titel, Lose...] können weder Ansätze noch Kommentare erfasst werden!")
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
            TERM.Value = ""
            Exit Sub
        End If

        ' This exact caption marks an entry as in progress; DD_KTR_Enter compares against the same
        ' text.
        F7.Text = "F7:Abbruch"
        Dim HHH As String = TERM.Value

        ' Single-character shortcuts. "/" switches to comment mode and opens TSDD_KOM but keeps
        ' the slash. When KZ is empty, "*", "h"/"H" and "z"/"Z" set KZ to "*", "H" or "Z" and
        ' clear TERM, so the typed character is consumed.
        If HHH.Length = 1 Then
            If HHH.Substring(0, 1) = "/" Then
                KZ.Value = "*"
                TSDD_KOM.ShowDropDown()
                Exit Sub

            ElseIf KZ.Value = "" And HHH.Length = 1 Then
                If HHH.Substring(0, 1) = "*" Then
                    KZ.Value = "*"
                    TERM.Value = ""
                    Exit Sub
                ElseIf HHH.Length = 1 And (HHH.Substring(0, 1) = "h" Or HHH.Substring(0, 1) = "H") Then
                    KZ.Value = "H"
                    TERM.Value = ""
                    Exit Sub
                ElseIf HHH.Substring(0, 1) = "z" Or HHH.Substring(0, 1) = "Z" Then
                    KZ.Value = "Z"
                    TERM.Value = ""
                    Exit Sub
                End If
            End If
        End If
        ' A two-character entry "+digit" switches to comment mode and replaces TERM with the text
        ' of tst_T1…tst_T9 or tst_T0, with the caret placed at its end; for example "+3" loads
        ' tst_T3. Other second characters fall through with KZ already "*". Any exception here
        ' leaves the handler silently.
        Try
            If HHH.Substring(0, 1) = "+" And HHH.Length = 2 Then
                KZ.Value = "*"
                If HHH.Substring(1, 1) = "1" Then
                    TERM.Value = tst_T1.Text
                    TERM.SelectionStart = tst_T1.Text.Length
                    Exit Sub
                ElseIf HHH.Substring(1, 1) = "2" Then
                    TERM.Value = tst_T2.Text
                    TERM.SelectionStart = tst_T2.Text.Length
                    Exit Sub
                ElseIf HHH.Substring(1, 1) = "3" Then
                    TERM.Value = tst_T3.Text
                    TERM.SelectionStart = tst_T3.Text.Length
                    Exit Sub
                ElseIf HHH.Substring(1, 1) = "4" Then
                    TERM.Value = tst_T4.Text
                    TERM.SelectionStart = tst_T4.Text.Length
                    Exit Sub
                ElseIf HHH.Substring(1, 1) = "5" Then
                    TERM.Value = tst_T5.Text
                    TERM.SelectionStart = tst_T5.Text.Length
                    Exit Sub
                ElseIf HHH.Substring(1, 1) = "6" Then
                    TERM.Value = tst_T6.Text
                    TERM.SelectionStart = tst_T6.Text.Length
                    Exit Sub
                ElseIf HHH.Substring(1, 1) = "7" Then
                    TERM.Value = tst_T7.Text
                    TERM.SelectionStart = tst_T7.Text.Length
                    Exit Sub
                ElseIf HHH.Substring(1, 1) = "8" Then
                    TERM.Value = tst_T8.Text
                    TERM.SelectionStart = tst_T8.Text.Length
                    Exit Sub
                ElseIf HHH.Substring(1, 1) = "9" Then
                    TERM.Value = tst_T9.Text
                    TERM.SelectionStart = tst_T9.Text.Length
                    Exit Sub
                ElseIf HHH.Substring(1, 1) = "0" Then
                    TERM.Value = tst_T0.Text
                    TERM.SelectionStart = tst_T0.Text.Length
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' In comment mode, text longer than 55 characters raises a message and is cut to its first
        ' 55 characters; otherwise the status shows the remainder, for example 15 left after 40
        ' characters. Other entries only get a status count against 228 and are never truncated.
        If KZ.Value = "*" Then
            If TERM.TextLength > 55 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die max. Länge der Kommentarzeile [=56 Stellen] ist erreicht!")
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
                TERM.Value = TERM.Value.substring(0, 55)
            Else
                iBS_SetStatusText("Es können noch " & 55 - TERM.TextLength & " Zeichen eingegeben werden [" & TERM.TextLength & " Zeichen bisher].")
            End If
        Else
            iBS_SetStatusText("Es können noch " & 228 - TERM.TextLength & " Zeichen eingegeben werden [" & TERM.TextLength & " Zeichen bisher].")
        End If

    End Sub

    ''' <summary>
    ''' With an entry in progress from TERM, F8 is enabled so it can be booked; otherwise L_EIN_INI
    ''' runs before the field is highlighted.
    ''' </summary>
    Private Sub DD_KTR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KTR.Enter
        If F7.Text = "F7:Abbruch" Then
            F8.Enabled = True
        Else
            Call L_EIN_INI()
        End If

        DD_KTR.ForeColor = FARBE_AKT_V
        DD_KTR.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenträger")

    End Sub

    ''' <summary>
    ''' Only Enter has an effect here: it clicks F8. The other listed keys do nothing.
    ''' </summary>
    Private Sub DD_KTR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_KTR.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up

            Case System.Windows.Forms.Keys.Down

            Case System.Windows.Forms.Keys.Right

            Case System.Windows.Forms.Keys.Left

            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home

            Case System.Windows.Forms.Keys.End

            Case System.Windows.Forms.Keys.Enter
                F8.PerformClick()
            Case System.Windows.Forms.Keys.F16

        End Select


    End Sub

    ''' <summary>
    ''' Restores the normal display colours on leaving.
    ''' </summary>
    Private Sub DD_KTR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KTR.Leave
        DD_KTR.ForeColor = FARBE_ANZ_V
        DD_KTR.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' Only unchecking acts: it forgets the last formula, empties TERM, calls L_EIN_INI and returns
    ''' focus to TERM.
    ''' </summary>
    Private Sub CB_FOWI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_FOWI.CheckedChanged
        If CB_FOWI.Checked = False Then
            LetzteFormel = ""
            TERM.Value = ""
            Call L_EIN_INI()
            TERM.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Unchecking reloads through L_ME_ANZ under a wait cursor. Checking asks for confirmation, and
    ''' when ASK leaves DollarStatus at 2 the box is unchecked again. Setting Checked in code does
    ''' not raise Click, so that revert does not call L_ME_ANZ.
    ''' </summary>
    Private Sub CB_OFF_Click(sender As Object, e As EventArgs) Handles CB_OFF.Click
        If CB_OFF.Checked = False Then
            Cursor.Current = Cursors.WaitCursor
            L_ME_ANZ()
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben auf die Schnellerfassung umgeschaltet!")
            PutItemID(ASKText, "T1", "Es wird jetzt nur noch der 'letzte' Ansatz angezeigt, es werden keine Berechnung der Blattmengen/Leistungsmengen")
            PutItemID(ASKText, "T2", "bis zur Beendigung dieses Modus durchgeführt.")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then
                CB_OFF.Checked = False
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty address triggers F11 on entry before the field is highlighted.
    ''' </summary>
    Private Sub ADRESSE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADRESSE.Enter
        If ADRESSE.Value = "" Then F11.PerformClick()
        ADRESSE.ForeColor = FARBE_AKT_V
        ADRESSE.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' Up returns to TERM; Down and Enter both continue through L_AUF_MIT.
    ''' </summary>
    Private Sub ADRESSE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ADRESSE.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                TERM.Focus()
            Case System.Windows.Forms.Keys.Down
                L_AUF_MIT()
            Case System.Windows.Forms.Keys.Right

            Case System.Windows.Forms.Keys.Left

            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home

            Case System.Windows.Forms.Keys.End

            Case System.Windows.Forms.Keys.Enter
                L_AUF_MIT()
            Case System.Windows.Forms.Keys.F16

        End Select
    End Sub

#End Region

End Class
