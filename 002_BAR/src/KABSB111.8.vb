' Handles focus and keyboard navigation for the discount rows 5 to 7 of the form. Each row has
' these input fields: a description, a percent-or-amount value, a subtotal flag, a VAT flag, an
' invoice flag, an offer flag and a deduction-type key. Every Enter handler records the current
' field name and row number in AKT_FELD and AKT_ZEILE, highlights the control and shows a hint in
' the status bar. Every KeyDown handler moves focus along one fixed chain of fields that runs
' across the rows, and maps F16 to the F7 button. Leave handlers restore the display colours and
' clear the hint. The deduction-type keys are looked up in the NUMMER column of the ABANZ grid,
' and an unknown key is rejected with a message.
Imports GL

Partial Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when the row-5 percent/amount field loses focus. It normalises what was typed into a
    ''' formatted number, then switches the field from the active colours back to the display
    ''' colours FARBE_ANZ_V/FARBE_ANZ_H.
    ''' </summary>
    Private Sub NL_PRO05_Leave(sender As System.Object, e As System.EventArgs) _
                                                        Handles NL_PRO05.Leave
        ' iBSDec turns the raw value into a decimal, and the custom format always gives two
        ' decimals with group separators. For example, 1234.5 becomes "1,234.50", with the
        ' separator characters taken from the current culture, so a German culture shows
        ' "1.234,50".
        NL_PRO05.Value = iBSDec(NL_PRO05.Value).ToString("###,###,##0.00")
        NL_PRO05.Appearance.ForeColor = FARBE_ANZ_V
        NL_PRO05.Appearance.BackColor = FARBE_ANZ_H

        ' Clears the hint that the Enter handler put in the status bar. Refresh repaints the form
        ' at once, so the colour change is visible before any further processing.
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' The subtotal flag is styled through ForeColor/BackColor directly rather than Appearance, and
    ''' its highlight uses fixed Firebrick/FloralWhite instead of FARBE_AKT_V/FARBE_AKT_H. AKT_FELD
    ''' and AKT_ZEILE hold the field name and the row as strings, here "5".
    ''' </summary>
    Private Sub NL_ZWI05_Enter(sender As System.Object, e As System.EventArgs) _
                                           Handles NL_ZWI05.Enter
        AKT_FELD = "NL_ZWI05"
        AKT_ZEILE = "5"

        NL_ZWI05.ForeColor = Color.Firebrick
        NL_ZWI05.BackColor = Color.FloralWhite
        ' The hint tells the user how the flag is read: when checked, later discounts are computed
        ' from this subtotal; when unchecked, they are computed from the net total.
        iBS_SetStatusText("Aktiviert: Die weiteren Nachlässe werden von dieser Zwischensumme ermittelt. Deaktiviert: Die Nachlässe werden von der Nettosumme ermittelt.")
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Navigation for the row-5 subtotal flag: Up goes back to the percent field, and Down or Enter
    ''' go on to the VAT flag. Right, Left, PageDown, Home and End are listed with no action, so
    ''' they behave exactly as if they had no case here. Handled is never set, so the control still
    ''' receives every key after the focus move.
    ''' </summary>
    Private Sub NL_ZWI05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                    Handles NL_ZWI05.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Me.NL_PRO05.Focus()

            Case Keys.Down
                Me.MW05.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.MW05.Focus()

            ' F16 runs the Click handlers of the F7 button as if it had been clicked. Every
            ' KeyDown handler in this file has this same mapping, so it works from any of these
            ' fields.
            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' The flag controls are restored to FARBE_ANZ_V text on a fixed Silver background. The
    ''' text-type fields use FARBE_ANZ_H instead, so the two kinds of control look different when
    ''' idle.
    ''' </summary>
    Private Sub NL_ZWI05_Leave(sender As System.Object, e As System.EventArgs) _
                                                        Handles NL_ZWI05.Leave

        NL_ZWI05.ForeColor = FARBE_ANZ_V
        NL_ZWI05.BackColor = Color.Silver

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' The hint for the row-5 VAT flag says that, when it is checked, VAT is shown after this
    ''' discount.
    ''' </summary>
    Private Sub MW05_Enter(sender As System.Object, e As System.EventArgs) _
                                            Handles MW05.Enter
        AKT_FELD = "MW05"
        AKT_ZEILE = "5"

        MW05.ForeColor = Color.Firebrick
        MW05.BackColor = Color.FloralWhite
        iBS_SetStatusText("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer")
        Me.Refresh()


    End Sub

    ''' <summary>
    ''' Chain for the row-5 VAT flag: Up goes to the subtotal flag, and Down or Enter go to the
    ''' invoice flag.
    ''' </summary>
    Private Sub MW05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                         Handles MW05.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_ZWI05.Focus()

            Case Keys.Down
                NL_FRE05.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                NL_FRE05.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Restores the idle look of the VAT flag and removes its hint.
    ''' </summary>
    Private Sub MW05_Leave(sender As System.Object, e As System.EventArgs) _
                                                        Handles MW05.Leave

        MW05.ForeColor = FARBE_ANZ_V
        MW05.BackColor = Color.Silver

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The hint for the row-5 invoice flag says that, when it is checked, any discount entered is
    ''' applied when invoices are written.
    ''' </summary>
    Private Sub NL_FRE05_Enter(sender As System.Object, e As System.EventArgs) _
                                                  Handles NL_FRE05.Enter
        AKT_FELD = "NL_FRE05"
        AKT_ZEILE = "5"
        NL_FRE05.ForeColor = Color.Firebrick
        NL_FRE05.BackColor = Color.FloralWhite
        iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Chain for the row-5 invoice flag: Up goes to the VAT flag, and Down or Enter go to the offer
    ''' flag.
    ''' </summary>
    Private Sub NL_FRE05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                             Handles NL_FRE05.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.MW05.Focus()

            Case Keys.Down
                Me.NL_FAN05.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.NL_FAN05.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Restores the idle look of the row-5 invoice flag and removes its hint.
    ''' </summary>
    Private Sub NL_FRE05_Leave(sender As System.Object, e As System.EventArgs) _
                                             Handles NL_FRE05.Leave

        NL_FRE05.ForeColor = FARBE_ANZ_V
        NL_FRE05.BackColor = Color.Silver
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The hint for the row-5 offer flag says that, when it is checked, any discount entered is
    ''' applied when offers are written.
    ''' </summary>
    Private Sub NL_FAN05_Enter(sender As System.Object, e As System.EventArgs) _
                                         Handles NL_FAN05.Enter
        AKT_FELD = "NL_FAN05"
        AKT_ZEILE = "5"

        NL_FAN05.ForeColor = Color.Firebrick
        NL_FAN05.BackColor = Color.FloralWhite
        iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Angebotsschreibung berücksichtigt")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Chain for the row-5 offer flag: Up goes to the invoice flag, and Down or Enter go to the
    ''' deduction-type key AA_05.
    ''' </summary>
    Private Sub NL_FAN05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                            Handles NL_FAN05.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.NL_FRE05.Focus()

            Case Keys.Down
                Me.AA_05.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.AA_05.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Restores the idle look of the row-5 offer flag and removes its hint.
    ''' </summary>
    Private Sub NL_FAN05_Leave(sender As System.Object, e As System.EventArgs) _
                                                        Handles NL_FAN05.Leave

        NL_FAN05.ForeColor = FARBE_ANZ_V
        NL_FAN05.BackColor = Color.Silver
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' On entering the row-5 deduction-type key, the field is highlighted and, if it already holds
    ''' a key, the matching row of the ABANZ grid is activated so the user can see that entry. Here
    ''' AKT_FELD and AKT_ZEILE are set after the repaint rather than before it.
    ''' </summary>
    Private Sub AA_05_Enter(sender As System.Object, e As System.EventArgs) _
                                               Handles AA_05.Enter
        AA_05.Appearance.ForeColor = FARBE_AKT_V
        AA_05.Appearance.BackColor = FARBE_AKT_H


        iBS_SetStatusText("Schlüssel der Abzugsart")
        Me.Refresh()
        AKT_FELD = "AA_05"
        AKT_ZEILE = "5"
        ' An empty key skips the grid search entirely.
        If AA_05.Value = Nothing Then
            Exit Sub
        End If

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        enumerator = ABANZ.Rows.GetEnumerator()
        ' The comparison is done on the string forms, so a numeric key 7 matches a cell holding 7
        ' or "7". The search stops at the first match. If no row matches, nothing is activated and
        ' no message appears here; rejection happens only in the Leave handler.
        Do While enumerator.MoveNext()
            row = enumerator.Current
            If row.Cells("NUMMER").Value.ToString = AA_05.Value.ToString Then
                row.Activated = True
                Exit Do
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Chain for AA_05: Up goes to the offer flag, and Down or Enter go to the row-6 description.
    ''' This is where navigation crosses from row 5 into row 6.
    ''' </summary>
    Private Sub AA_05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                          Handles AA_05.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.NL_FAN05.Focus()

            Case Keys.Down
                Me.NL_BEZ06.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.NL_BEZ06.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub
    ''' <summary>
    ''' Validates the row-5 deduction-type key on leaving. An empty or zero key is accepted without
    ''' a lookup, a key found in ABANZ activates its grid row, and any other key shows a message, is
    ''' cleared, and takes the focus back.
    ''' </summary>
    Private Sub AA_05_Leave(sender As System.Object, e As System.EventArgs) _
                                             Handles AA_05.Leave

        AA_05.Appearance.ForeColor = FARBE_ANZ_V
        AA_05.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' Comparing the value with 0 is a late-bound comparison. If it fails, for example with
        ' text that cannot be converted to a number, the catch sets the key to 0 and leaves, so
        ' the field ends up as an accepted zero key instead of being looked up.
        Try

            If AA_05.Value = Nothing _
            Or AA_05.Value = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            AA_05.Value = 0
            Exit Sub
        End Try


        ' ZEIENWERT and SZW are declared as String, so the cell value and the field value are
        ' converted implicitly on assignment. The match below is therefore a string comparison, as
        ' in the Enter handler.
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim ZEIENWERT As String
        Dim SZW As String

        Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        enumerator = ABANZ.Rows.GetEnumerator()

        ' A match activates the row and leaves the whole method, so the message below is reached
        ' only when no row matches, including when ABANZ has no rows at all.
        Do While enumerator.MoveNext()
            row = enumerator.Current
            ZEIENWERT = row.Cells("NUMMER").Value
            SZW = AA_05.Value
            If ZEIENWERT.ToString = SZW.ToString Then
                row.Activated = True
                Exit Sub
            End If
        Loop

        ' The message is described as keyed items in ASKText: T0 holds the text, T1 to T5 are
        ' empty lines, B0 is a single "OK" button, and B1 to B5 are empty. ASKText is reset first
        ' so that items from an earlier message cannot carry over.
        ASKText = ""
        PutItemID(ASKText, "T0", "Der eingegebene Abzugsartschlüssel ist nicht vorhanden")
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

        ' The result of ASK is not read afterwards: whatever the user does in the message, the key
        ' is then cleared and the focus is returned.
        DollarStatus = 0
        ASK()
        ' Clearing the value before refocusing means the re-entered AA_05_Enter sees an empty key
        ' and skips the grid search.
        AA_05.Value = Nothing
        AA_05.Focus()
    End Sub

    ''' <summary>
    ''' Row-6 description field. It is styled through Appearance with the FARBE_AKT colours, like
    ''' the other text-type fields.
    ''' </summary>
    Private Sub NL_BEZ06_Enter(sender As System.Object, e As System.EventArgs) _
                                            Handles NL_BEZ06.Enter
        AKT_FELD = "NL_BEZ06"
        AKT_ZEILE = "6"

        NL_BEZ06.Appearance.ForeColor = FARBE_AKT_V
        NL_BEZ06.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Bezeichnung für den Nachlaß/Zulage")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Chain for the row-6 description: Up goes back to AA_05, and Down, Tab or Enter go to the
    ''' row-6 percent field. Only the description handlers list Tab explicitly.
    ''' </summary>
    Private Sub NL_BEZ06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                         Handles NL_BEZ06.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.AA_05.Focus()

            Case Keys.Down
                Me.NL_PRO06.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Tab
                Me.NL_PRO06.Focus()

            Case Keys.Enter
                Me.NL_PRO06.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End
        End Select
    End Sub

    Private Sub NL_BEZ06_Leave(sender As System.Object, e As System.EventArgs) _
                                                        Handles NL_BEZ06.Leave

        NL_BEZ06.Appearance.ForeColor = FARBE_ANZ_V
        NL_BEZ06.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' The hint for the percent field says it holds a discount or, as a minus value, a surcharge,
    ''' and that a value above 100 is taken as an amount rather than a percentage.
    ''' </summary>
    Private Sub NL_PRO06_Enter(sender As System.Object, e As System.EventArgs) _
                                            Handles NL_PRO06.Enter
        AKT_FELD = "NL_PRO06"
        AKT_ZEILE = "6"
        NL_PRO06.Appearance.ForeColor = FARBE_AKT_V
        NL_PRO06.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nachlaß/Zulage [=Minus] in % oder, wenn > 100 als Betragseingabe")
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Chain for the row-6 percent field: Up goes to the description, and Down or Enter go to the
    ''' subtotal flag.
    ''' </summary>
    Private Sub NL_PRO06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                      Handles NL_PRO06.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NL_BEZ06.Focus()

            Case Keys.Down
                NL_ZWI06.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                NL_ZWI06.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Same normalisation as in NL_PRO05_Leave: the value is rewritten through iBSDec with two
    ''' decimals and group separators before the idle colours are restored.
    ''' </summary>
    Private Sub NL_PRO06_Leave(sender As System.Object, e As System.EventArgs) _
                                            Handles NL_PRO06.Leave

        NL_PRO06.Value = iBSDec(NL_PRO06.Value).ToString("###,###,##0.00")
        NL_PRO06.Appearance.ForeColor = FARBE_ANZ_V
        NL_PRO06.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Row-6 subtotal flag, handled the same way as row 5, with AKT_ZEILE set to "6".
    ''' </summary>
    Private Sub NL_ZWI06_Enter(sender As System.Object, e As System.EventArgs) _
                                           Handles NL_ZWI06.Enter
        AKT_FELD = "NL_ZWI06"
        AKT_ZEILE = "6"
        NL_ZWI06.ForeColor = Color.Firebrick
        NL_ZWI06.BackColor = Color.FloralWhite
        iBS_SetStatusText("Aktiviert: Die weiteren Nachlässe werden von dieser Zwischensumme ermittelt. Deaktiviert: Die Nachlässe werden von der Nettosumme ermittelt.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Chain for the row-6 subtotal flag: Up goes to the percent field, and Down or Enter go to the
    ''' VAT flag.
    ''' </summary>
    Private Sub NL_ZWI06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                    Handles NL_ZWI06.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.NL_PRO06.Focus()

            Case Keys.Down
                Me.MW06.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.MW06.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Restores the Silver idle look of the row-6 subtotal flag.
    ''' </summary>
    Private Sub NL_ZWI06_Leave(sender As System.Object, e As System.EventArgs) _
                                                        Handles NL_ZWI06.Leave

        NL_ZWI06.ForeColor = FARBE_ANZ_V
        NL_ZWI06.BackColor = Color.Silver
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Row-6 VAT flag, with the same hint and highlight as row 5.
    ''' </summary>
    Private Sub MW06_Enter(sender As System.Object, e As System.EventArgs) _
                                            Handles MW06.Enter
        AKT_FELD = "MW06"
        AKT_ZEILE = "6"

        MW06.ForeColor = Color.Firebrick
        MW06.BackColor = Color.FloralWhite
        iBS_SetStatusText("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer")
        Me.Refresh()


    End Sub

    ''' <summary>
    ''' Chain for the row-6 VAT flag: Up goes to the subtotal flag, and Down or Enter go to the
    ''' invoice flag.
    ''' </summary>
    Private Sub MW06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                         Handles MW06.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NL_ZWI06.Focus()

            Case Keys.Down
                NL_FRE06.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                NL_FRE06.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Restores the idle look of the row-6 VAT flag and removes its hint.
    ''' </summary>
    Private Sub MW06_Leave(sender As System.Object, e As System.EventArgs) _
                                                        Handles MW06.Leave

        MW06.ForeColor = FARBE_ANZ_V
        MW06.BackColor = Color.Silver

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Row-6 invoice flag, handled the same way as row 5, with AKT_ZEILE set to "6".
    ''' </summary>
    Private Sub NL_FRE06_Enter(sender As System.Object, e As System.EventArgs) _
                                                  Handles NL_FRE06.Enter
        AKT_FELD = "NL_FRE06"
        AKT_ZEILE = "6"
        NL_FRE06.ForeColor = Color.Firebrick
        NL_FRE06.BackColor = Color.FloralWhite
        iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Chain for the row-6 invoice flag: Up goes to the VAT flag, and Down or Enter go to the offer
    ''' flag.
    ''' </summary>
    Private Sub NL_FRE06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                             Handles NL_FRE06.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.MW06.Focus()

            Case Keys.Down
                Me.NL_FAN06.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.NL_FAN06.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Restores the idle look of the row-6 invoice flag and removes its hint.
    ''' </summary>
    Private Sub NL_FRE06_Leave(sender As System.Object, e As System.EventArgs) _
                                             Handles NL_FRE06.Leave


        NL_FRE06.ForeColor = FARBE_ANZ_V
        NL_FRE06.BackColor = Color.Silver
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Row-6 offer flag, with the same hint and highlight as row 5.
    ''' </summary>
    Private Sub NL_FAN06_Enter(sender As System.Object, e As System.EventArgs) _
                                         Handles NL_FAN06.Enter
        AKT_FELD = "NL_FAN06"
        AKT_ZEILE = "6"

        NL_FAN06.ForeColor = Color.Firebrick
        NL_FAN06.BackColor = Color.FloralWhite
        iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Angebotsschreibung berücksichtigt")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Chain for the row-6 offer flag: Up goes to the invoice flag, and Down or Enter go to the
    ''' deduction-type key AA_06.
    ''' </summary>
    Private Sub NL_FAN06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                            Handles NL_FAN06.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.NL_FRE06.Focus()

            Case Keys.Down
                Me.AA_06.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.AA_06.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select

    End Sub
    ''' <summary>
    ''' Restores the idle look of the row-6 offer flag and removes its hint.
    ''' </summary>
    Private Sub NL_FAN06_Leave(sender As System.Object, e As System.EventArgs) _
                                                        Handles NL_FAN06.Leave

        NL_FAN06.ForeColor = FARBE_ANZ_V
        NL_FAN06.BackColor = Color.Silver
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same lookup as AA_05_Enter, applied to AA_06: an existing key activates its first matching
    ''' ABANZ row by string comparison on NUMMER.
    ''' </summary>
    Private Sub AA_06_Enter(sender As System.Object, e As System.EventArgs) _
                                                    Handles AA_06.Enter
        AA_06.Appearance.ForeColor = FARBE_AKT_V
        AA_06.Appearance.BackColor = FARBE_AKT_H


        iBS_SetStatusText("Schlüssel der Abzugsart")
        Me.Refresh()
        AKT_FELD = "AA_06"
        AKT_ZEILE = "6"


        ' An empty key skips the grid search entirely.
        If AA_06.Value = Nothing Then
            Exit Sub
        End If

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        enumerator = ABANZ.Rows.GetEnumerator()
        Do While enumerator.MoveNext()
            row = enumerator.Current
            If row.Cells("NUMMER").Value.ToString = AA_06.Value.ToString Then
                row.Activated = True
                Exit Do
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Chain for AA_06: Up goes to the offer flag, and Down or Enter go to the row-7 description,
    ''' crossing into row 7.
    ''' </summary>
    Private Sub AA_06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                              Handles AA_06.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.NL_FAN06.Focus()

            Case Keys.Down
                Me.NL_BEZ07.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                Me.NL_BEZ07.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub
    ''' <summary>
    ''' Same validation as AA_05_Leave. An empty or zero key is accepted, a value that cannot be
    ''' compared becomes 0, a key found in ABANZ activates its row, and an unknown key shows the
    ''' message, is cleared and is refocused.
    ''' </summary>
    Private Sub AA_06_Leave(sender As System.Object, e As System.EventArgs) _
                                            Handles AA_06.Leave

        AA_06.Appearance.ForeColor = FARBE_ANZ_V
        AA_06.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        Try

            If AA_06.Value = Nothing _
            Or AA_06.Value = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            AA_06.Value = 0
            Exit Sub
        End Try

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim ZEIENWERT As String
        Dim SZW As String


        Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        enumerator = ABANZ.Rows.GetEnumerator()

        ' Only a failed search falls through to the message, because a match leaves the method.
        Do While enumerator.MoveNext()
            row = enumerator.Current
            ZEIENWERT = row.Cells("NUMMER").Value
            SZW = AA_06.Value
            If ZEIENWERT.ToString = SZW.ToString Then
                row.Activated = True
                Exit Sub
            End If
        Loop

        ' The message items are built exactly as for row 5. After ASK returns, the key is cleared
        ' and AA_06 takes the focus back regardless of the answer.
        ASKText = ""
        PutItemID(ASKText, "T0", "Der eingegebene Abzugsartschlüssel ist nicht vorhanden")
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
        AA_06.Value = Nothing
        AA_06.Focus()
    End Sub


    ''' <summary>
    ''' Row-7 description field. It records "7" as the current row and uses the active text colours.
    ''' </summary>
    Private Sub NL_BEZ07_Enter(sender As System.Object, e As System.EventArgs) _
                                                  Handles NL_BEZ07.Enter
        AKT_FELD = "NL_BEZ07"
        AKT_ZEILE = "7"

        NL_BEZ07.Appearance.ForeColor = FARBE_AKT_V
        NL_BEZ07.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Bezeichnung für den Nachlaß/Zulage")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Chain for the row-7 description: Up goes back to AA_06, and Down, Tab or Enter go to the
    ''' row-7 percent field.
    ''' </summary>
    Private Sub NL_BEZ07_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                         Handles NL_BEZ07.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.AA_06.Focus()

            Case Keys.Down
                Me.NL_PRO07.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Tab
                Me.NL_PRO07.Focus()

            Case Keys.Enter
                Me.NL_PRO07.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours of the row-7 description and removes its hint.
    ''' </summary>
    Private Sub NL_BEZ07_Leave(sender As System.Object, e As System.EventArgs) _
                                                        Handles NL_BEZ07.Leave

        NL_BEZ07.Appearance.ForeColor = FARBE_ANZ_V
        NL_BEZ07.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Row-7 percent field, with the same hint as row 6: a percentage, or an amount when the value
    ''' is above 100.
    ''' </summary>
    Private Sub NL_PRO07_Enter(sender As System.Object, e As System.EventArgs) _
                                            Handles NL_PRO07.Enter
        AKT_FELD = "NL_PRO07"
        AKT_ZEILE = "7"

        NL_PRO07.Appearance.ForeColor = FARBE_AKT_V
        NL_PRO07.Appearance.BackColor = FARBE_AKT_H


        iBS_SetStatusText("Nachlaß/Zulage [=Minus] in % oder, wenn > 100 als Betragseingabe")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Chain for the row-7 percent field: Up goes to the description, and Down or Enter go to the
    ''' row-7 subtotal flag.
    ''' </summary>
    Private Sub NL_PRO07_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                      Handles NL_PRO07.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NL_BEZ07.Focus()

            Case Keys.Down
                NL_ZWI07.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                NL_ZWI07.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

End Class
