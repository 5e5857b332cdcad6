' Handles input on three row fields of the form: a nine-character comment field KOM_9, a signed
' factor FAKTOR and a row marker KZ. The comment field turns a "+digit" shortcut into the text of
' one of ten stored items, tst_T1 to tst_T0, and cuts it to nine characters. The factor is
' range-checked when focus leaves it and is reformatted to three decimals. On entry, FAKTOR and KZ
' either enable F8 or call L_EIN_INI, depending on F7's caption. PageUp and PageDown press F5 or
' F6 with a brief colour flash, and the arrow and Enter keys move focus between fields depending
' on tsm_RF_REB.
Option Explicit On
Imports System.Threading
Imports GL
Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub KOM_9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KOM_9.TextChanged
        ' While KeineTrigger is True, changes skip both the shortcut and the length limit. The
        ' empty check keeps Substring(0, 1) from throwing.
        If KeineTrigger = True Then Exit Sub
        If KOM_9.Value = "" Then Exit Sub
        ' The second character picks the stored text, and "0" maps to tst_T0. For example "+3"
        ' replaces the field with tst_T3.Text and puts the caret after its last character. Any
        ' other second character leaves the typed text in place.
        If KOM_9.Value.Substring(0, 1) = "+" Then                               'Komentar in Zwischenablage rüberholen
            Try
                ' While only "+" has been typed, Substring(1, 1) throws. The Catch then leaves the
                ' handler before the length limit runs, so the next keystroke completes the
                ' shortcut.
                If KOM_9.Value.Substring(1, 1) = "1" Then
                    KOM_9.Value = tst_T1.Text
                    KOM_9.SelectionStart = tst_T1.Text.Length
                ElseIf KOM_9.Value.Substring(1, 1) = "2" Then
                    KOM_9.Value = tst_T2.Text
                    KOM_9.SelectionStart = tst_T2.Text.Length
                ElseIf KOM_9.Value.Substring(1, 1) = "3" Then
                    KOM_9.Value = tst_T3.Text
                    KOM_9.SelectionStart = tst_T3.Text.Length
                ElseIf KOM_9.Value.Substring(1, 1) = "4" Then
                    KOM_9.Value = tst_T4.Text
                    KOM_9.SelectionStart = tst_T4.Text.Length
                ElseIf KOM_9.Value.Substring(1, 1) = "5" Then
                    KOM_9.Value = tst_T5.Text
                    KOM_9.SelectionStart = tst_T5.Text.Length
                ElseIf KOM_9.Value.Substring(1, 1) = "6" Then
                    KOM_9.Value = tst_T6.Text
                    KOM_9.SelectionStart = tst_T6.Text.Length
                ElseIf KOM_9.Value.Substring(1, 1) = "7" Then
                    KOM_9.Value = tst_T7.Text
                    KOM_9.SelectionStart = tst_T7.Text.Length
                ElseIf KOM_9.Value.Substring(1, 1) = "8" Then
                    KOM_9.Value = tst_T8.Text
                    KOM_9.SelectionStart = tst_T8.Text.Length
                ElseIf KOM_9.Value.Substring(1, 1) = "9" Then
                    KOM_9.Value = tst_T9.Text
                    KOM_9.SelectionStart = tst_T9.Text.Length
                ElseIf KOM_9.Value.Substring(1, 1) = "0" Then
                    KOM_9.Value = tst_T0.Text
                    KOM_9.SelectionStart = tst_T0.Text.Length
                End If
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        '----------memofeld kom_9 darf nur 9-zeichen lang sein-----------
        Try
            ' Applies after any shortcut expansion, so a 15-character stored text keeps only its
            ' first 9 characters. Any exception here is swallowed.
            If KOM_9.Value.length > 9 Then KOM_9.Value = KOM_9.Value.substring(0, 9)
        Catch ex As Exception
        End Try
        '-----------------------------------------------------------------------------------
    End Sub
    Private Sub FAKTOR_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FAKTOR.Enter
        ' KZ_Enter uses the same test: the caption "F7:Abbruch" enables F8, and any other caption
        ' calls L_EIN_INI.
        If F7.Text = "F7:Abbruch" Then
            F8.Enabled = True
        Else
            Call L_EIN_INI()
        End If
        ' These are the active colours; FAKTOR_Leave restores the display colours FARBE_ANZ_V and
        ' FARBE_ANZ_H.
        FAKTOR.ForeColor = FARBE_AKT_V
        FAKTOR.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Mit diesem Faktor [+/-] wird das Ergebnis der Berechnung multipliziert. Achtung: Im Änderungsmodus muß -bei REB Formeln!- nach Änderung des Kommentars/Faktors mit F8 ausgelöst werden!")
    End Sub

    Private Sub FAKTOR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FAKTOR.KeyDown
        ' Up returns to KOM_9. Down and Enter go to FNR when tsm_RF_REB is checked, otherwise to
        ' KZ. Right, Left, Home, End and key code 127 are matched but do nothing.
        Select Case e.KeyValue
            Case CInt(Keys.Up)
                KOM_9.Focus()
            Case CInt(Keys.Down)
                If tsm_RF_REB.Checked = True Then
                    FNR.Focus()
                Else
                    KZ.Focus()
                End If
            Case CInt(Keys.Right)
            Case CInt(Keys.Left)
            Case CInt(Keys.PageDown)
                ' Colours F6, repaints so the colour shows, waits 10 ms, clicks the button and
                ' restores the colour. Focus then returns to FAKTOR.
                F6.BackColor = F8Farbe
                Refresh()
                Threading.Thread.Sleep(10)
                CType(F6, Button).PerformClick()
                F6.BackColor = F8_FARBE_H
                FAKTOR.Focus()
            Case CInt(Keys.PageUp)
                F5.BackColor = F8Farbe
                Refresh()
                Threading.Thread.Sleep(10)
                CType(F5, Button).PerformClick()
                F5.BackColor = F8_FARBE_H
                FAKTOR.Focus()
            Case CInt(Keys.Home)
            Case CInt(Keys.End)
            Case CInt(Keys.Enter)
                If tsm_RF_REB.Checked = True Then
                    FNR.Focus()
                Else
                    KZ.Focus()
                End If
            Case 127
        End Select
    End Sub

    Private Sub FAKTOR_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FAKTOR.Leave
        ' A lone "-" becomes "-1", which later shows as "-1.000".
        If FAKTOR.TextLength = 1 And FAKTOR.Value = "-" Then FAKTOR.Value = "-1"
        ' A value above 999.999 builds a message in ASKText with two text lines, T2 to T5 left
        ' empty, a single OK button in B0 and "W" in BI. ASK shows it, then the field is cleared.
        If CDbl(iBSDec(FAKTOR.Value)) > 999.999 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Der eingegebene Faktor ist zu groß!")
            PutItemID(ASKText, "T1", "Maximale Eingabe: 3 Vor- und 3 Nachkommastellen.")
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
            FAKTOR.Value = ""
        End If
        FAKTOR.ForeColor = FARBE_ANZ_V
        FAKTOR.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' The format string rounds to three decimals and keeps at least one integer digit. For
        ' example 1.23456 becomes 1.235, and 0.5 is shown as "0.500". A result of zero leaves the
        ' field empty.
        Dim minw As Decimal = CDec(iBSDec(FAKTOR.Value).ToString("##0.000"))
        If minw = 0 Then FAKTOR.Value = "" Else FAKTOR.Value = minw.ToString("##0.000")
    End Sub

    ''' <summary>
    ''' Cycles "" to "*" to "H" to "Z" and back to "". Any other value, such as "P" or "S", resets
    ''' to "".
    ''' </summary>
    Private Sub KZ_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles KZ.DoubleClick
        If KZ.Value = "" Then
            KZ.Value = "*"
        ElseIf KZ.Value = "*" Then
            KZ.Value = "H"
        ElseIf KZ.Value = "H" Then
            KZ.Value = "Z"
        Else
            KZ.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Same cycle as KZ_DoubleClick.
    ''' </summary>
    Private Sub KZ_MouseDoubleClick(sender As Object, e As Windows.Forms.MouseEventArgs)
        If KZ.Value = "" Then
            KZ.Value = "*"
        ElseIf KZ.Value = "*" Then
            KZ.Value = "H"
        ElseIf KZ.Value = "H" Then
            KZ.Value = "Z"
        Else
            KZ.Value = ""
        End If
    End Sub

    Private Sub KZ_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KZ.Enter
        ' If TERM is empty and E01 is hidden, the caption is set to "F7:Ende" before the test
        ' below, so that case always calls L_EIN_INI.
        If TERM.Value = "" And E01.Visible = False Then F7.Text = "F7:Ende"
        If F7.Text = "F7:Abbruch" Then
            F8.Enabled = True
        Else
            Call L_EIN_INI()
        End If
        KZ.ForeColor = FARBE_AKT_V
        KZ.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kennzeichen der Rechenzeile: Keine Eingabe=Normale Rechenzeile, *=Kommentar, H=Hilfsrechnung, Z=Zwischensumme, P=Positionssumme, S=Schätzmenge, 1,2,...,9=Benutzertexte (-->Zwischenablage)")
    End Sub
    Private Sub KZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KZ.TextChanged
        ' A "*" marks a comment row, so focus goes straight to the TERM field.
        If KZ.Value = "*" Then TERM.Focus()
    End Sub

    Private Sub KZ_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KZ.KeyDown
        Select Case e.KeyValue
            Case CInt(Keys.Up)
                ' Up goes to BLATT when tsm_RF_REB is checked, otherwise to FAKTOR.
                If tsm_RF_REB.Checked = True Then
                    BLATT.Focus()
                Else
                    FAKTOR.Focus()
                End If
            Case CInt(Keys.Down)
                ' If F7 reads "F7:Abbruch" and TERM is empty, Down goes to E01. Otherwise, with
                ' tsm_RF_REB checked, a "*" row goes to TERM and any other row to KOM_9. Without
                ' tsm_RF_REB, focus always goes to TERM.
                If F7.Text = "F7:Abbruch" And TERM.Value = "" Then
                    E01.Focus()
                Else
                    If tsm_RF_REB.Checked = True Then
                        If KZ.Value = "*" Then
                            TERM.Focus()
                        Else
                            KOM_9.Focus()
                        End If
                    Else
                        TERM.Focus()
                    End If
                End If
            Case CInt(Keys.Right)
            Case CInt(Keys.Left)
            Case CInt(Keys.PageDown)
                ' Same flash-and-click sequence as in FAKTOR_KeyDown, with focus returned to KZ.
                F6.BackColor = F8Farbe
                Refresh()
                Threading.Thread.Sleep(10)
                CType(F6, Button).PerformClick()
                F6.BackColor = F8_FARBE_H
                KZ.Focus()
            Case CInt(Keys.PageUp)
                F5.BackColor = F8Farbe
                Refresh()
                Threading.Thread.Sleep(10)
                CType(F5, Button).PerformClick()
                F5.BackColor = F8_FARBE_H
                KZ.Focus()
            Case CInt(Keys.Home)
            Case CInt(Keys.End)
            Case CInt(Keys.Enter)
                ' Enter follows the same routing as Down.
                If F7.Text = "F7:Abbruch" And TERM.Value = "" Then
                    E01.Focus()
                Else
                    If tsm_RF_REB.Checked = True Then  'die abgefrage bewirkt -falls reb-liste- einen genauen sprung auf den AP
                        If KZ.Value = "*" Then
                            TERM.Focus()
                        Else
                            KOM_9.Focus()
                        End If
                    Else
                        TERM.Focus()
                    End If
                End If
            Case 127
        End Select
    End Sub
End Class
