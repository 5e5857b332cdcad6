' Drives a chain of numeric input fields: entering a field highlights it with the FARBE_AKT
' colours and shows a hint in the status bar; Up, Down, Enter and Tab move focus to a neighbouring
' field; leaving a field normalises its text through iBSDec, restores the FARBE_ANZ colours,
' clears the status bar and calls L_RECHNEN. The forward order is B2_BZ, B2_LE, B3_USTD, B3_NSTD,
' B3_SSTD, B3_FSTD, B3_EZUL, B3_LZUL, B3_SZUL, B3_VZUL, B4_SOZ, B5_AUS_AKT, B5_REG_AKT,
' B5_RZV_AKT, then B5_FKO_AKT, and Up from B2_BZ goes to B2_BZN. Because every Leave ends in
' L_RECHNEN, each exit from a field is followed by a recalculation.
Imports GL

Partial Public Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The value is rewritten with "####0" before L_RECHNEN is called, so the recalculation reads
    ''' the rounded whole number rather than the typed text. For example, 12.6 becomes 13, and 12345
    ''' stays 12345 because the format has no group separator.
    ''' </summary>
    Private Sub B2_BZN_Leave(sender As Object, e As EventArgs) Handles B2_BZN.Leave
        B2_BZN.Value = iBSDec(B2_BZN.Value).ToString("####0")
        ' Switching back to the FARBE_ANZ pair undoes the highlight set on Enter. Every field here
        ' pairs its Enter and Leave colours this way, so a field does not stay highlighted after
        ' focus moves on.
        B2_BZN.Appearance.ForeColor = FARBE_ANZ_V
        B2_BZN.Appearance.BackColor = FARBE_ANZ_H


        ' Clearing the status text removes the field hint. Refresh repaints the form so the
        ' restored colours and the empty status bar show before L_RECHNEN starts.
        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    ''' <summary>
    ''' Highlight and hint are applied on every Enter, and the matching Leave handler reverses both.
    ''' When a field is added or renamed, both handlers have to be kept in step.
    ''' </summary>
    Private Sub B2_BZ_Enter(sender As Object, e As EventArgs) Handles B2_BZ.Enter
        B2_BZ.Appearance.ForeColor = FARBE_AKT_V
        B2_BZ.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Gesamtbauzeit in Wochen")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' KeyValue is the key code without modifier bits, so Shift+Tab is matched as Tab and also
    ''' moves forward to B2_LE; only Up goes back, here to B2_BZN.
    ''' </summary>
    Private Sub B2_BZ_KeyDown(sender As Object, e As KeyEventArgs) Handles B2_BZ.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                ' Calling Focus on another field makes this field lose focus, so its Leave handler
                ' runs (formatting and L_RECHNEN) before the target's Enter highlights the next
                ' field.
                B2_BZN.Focus()
            Case Keys.Down
                B2_LE.Focus()
            ' Right, Left, PageDown, Home and End are listed but act like Case Else. e.Handled is
            ' never set, so the control still receives these keys.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            ' Enter and Tab advance exactly like Down, so a column of values can be typed using
            ' Enter alone.
            Case Keys.Enter
                B2_LE.Focus()

            Case Keys.Tab
                B2_LE.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Total construction time is kept as a whole number: 20.4 weeks becomes 20 before L_RECHNEN
    ''' reads it.
    ''' </summary>
    Private Sub B2_BZ_Leave(sender As Object, e As EventArgs) Handles B2_BZ.Leave
        B2_BZ.Value = iBSDec(B2_BZ.Value).ToString("####0")
        B2_BZ.Appearance.ForeColor = FARBE_ANZ_V
        B2_BZ.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    Private Sub B2_LE_Enter(sender As Object, e As EventArgs) Handles B2_LE.Enter
        B2_LE.Appearance.ForeColor = FARBE_AKT_V
        B2_LE.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Lohnerhöhung in %")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down, Enter and Tab cross from the B2 fields to the first B3 field, B3_USTD. Up returns to
    ''' B2_BZ, mirroring B2_BZ's Down.
    ''' </summary>
    Private Sub B2_LE_KeyDown(sender As Object, e As KeyEventArgs) Handles B2_LE.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B2_BZ.Focus()
            Case Keys.Down
                B3_USTD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B3_USTD.Focus()
            Case Keys.Tab
                B3_USTD.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Unlike the week and percentage fields around it, this one keeps two decimals. "##0.00" gives
    ''' at least one integer digit and exactly two decimals, so 2.5 becomes 2.50 and 3.456 becomes
    ''' 3.46, with the decimal separator taken from the current culture.
    ''' </summary>
    Private Sub B2_LE_Leave(sender As Object, e As EventArgs) Handles B2_LE.Leave
        B2_LE.Value = iBSDec(B2_LE.Value).ToString("##0.00")
        B2_LE.Appearance.ForeColor = FARBE_ANZ_V
        B2_LE.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    Private Sub B3_USTD_Enter(sender As Object, e As EventArgs) Handles B3_USTD.Enter
        B3_USTD.Appearance.ForeColor = FARBE_AKT_V
        B3_USTD.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Prozentsatz für Überstundenanteil [Beispiel: Eine Eingabe von 5% heißt: 5% der Gesamtstunden sind Überstunden].")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' B3_USTD begins the four percentage fields (overtime, night, Sunday and holiday share), which
    ''' are linked in that order in both directions.
    ''' </summary>
    Private Sub B3_USTD_KeyDown(sender As Object, e As KeyEventArgs) Handles B3_USTD.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B2_LE.Focus()
            Case Keys.Down
                B3_NSTD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                B3_NSTD.Focus()
            Case Keys.Tab
                B3_NSTD.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Percentages are stored as whole numbers: an entry of 5.4 is rounded to 5 before L_RECHNEN
    ''' sees it, so any fractional share typed here is lost.
    ''' </summary>
    Private Sub B3_USTD_Leave(sender As Object, e As EventArgs) Handles B3_USTD.Leave
        B3_USTD.Value = iBSDec(B3_USTD.Value).ToString("####0")
        B3_USTD.Appearance.ForeColor = FARBE_ANZ_V
        B3_USTD.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    Private Sub B3_NSTD_Enter(sender As Object, e As EventArgs) Handles B3_NSTD.Enter
        B3_NSTD.Appearance.ForeColor = FARBE_AKT_V
        B3_NSTD.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Prozentsatz für Nachtstundenanteil [Beispiel: Eine Eingabe von 5% heißt: 5% der Gesamtstunden sind Nachtstunden].")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up returns to B3_USTD and forward keys go to B3_SSTD, keeping the same order that each
    ''' neighbour's handler uses.
    ''' </summary>
    Private Sub B3_NSTD_KeyDown(sender As Object, e As KeyEventArgs) Handles B3_NSTD.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B3_USTD.Focus()
            Case Keys.Down
                B3_SSTD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B3_SSTD.Focus()
            Case Keys.Tab
                B3_SSTD.Focus()

            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' The same whole-number rounding as B3_USTD applies, so 7.8 percent night hours is stored as
    ''' 8.
    ''' </summary>
    Private Sub B3_NSTD_Leave(sender As Object, e As EventArgs) Handles B3_NSTD.Leave
        B3_NSTD.Value = iBSDec(B3_NSTD.Value).ToString("####0")
        B3_NSTD.Appearance.ForeColor = FARBE_ANZ_V
        B3_NSTD.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    Private Sub B3_SSTD_Enter(sender As Object, e As EventArgs) Handles B3_SSTD.Enter
        B3_SSTD.Appearance.ForeColor = FARBE_AKT_V
        B3_SSTD.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Prozentsatz für Sonntagsstundenanteil [Beispiel: Eine Eingabe von 5% heißt: 5% der Gesamtstunden sind Sonntagsstunden].")
        Me.Refresh()
    End Sub
    Private Sub B3_SSTD_KeyDown(sender As Object, e As KeyEventArgs) Handles B3_SSTD.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B3_NSTD.Focus()
            Case Keys.Down
                B3_FSTD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B3_FSTD.Focus()
            Case Keys.Tab
                B3_FSTD.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Formatting, colour reset and recalculation follow the same order as every other Leave
    ''' handler. Keeping the assignment ahead of L_RECHNEN is what lets the result use the
    ''' normalised value.
    ''' </summary>
    Private Sub B3_SSTD_Leave(sender As Object, e As EventArgs) Handles B3_SSTD.Leave
        B3_SSTD.Value = iBSDec(B3_SSTD.Value).ToString("####0")
        B3_SSTD.Appearance.ForeColor = FARBE_ANZ_V
        B3_SSTD.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

    Private Sub B3_FSTD_Enter(sender As Object, e As EventArgs) Handles B3_FSTD.Enter
        B3_FSTD.Appearance.ForeColor = FARBE_AKT_V
        B3_FSTD.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Prozentsatz für Feiertagsstundenanteil [Beispiel: Eine Eingabe von 5% heißt: 5% der Gesamtstunden sind Feiertagsstunden].")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' This is the last of the four percentage fields. Down, Enter and Tab move on to the euro
    ''' amounts, starting with B3_EZUL.
    ''' </summary>
    Private Sub B3_FSTD_KeyDown(sender As Object, e As KeyEventArgs) Handles B3_FSTD.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B3_SSTD.Focus()
            Case Keys.Down
                B3_EZUL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B3_EZUL.Focus()
            Case Keys.Tab
                B3_EZUL.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' The same whole-number rounding applies here; for example, 0.4 percent holiday hours becomes
    ''' 0.
    ''' </summary>
    Private Sub B3_FSTD_Leave(sender As Object, e As EventArgs) Handles B3_FSTD.Leave
        B3_FSTD.Value = iBSDec(B3_FSTD.Value).ToString("####0")
        B3_FSTD.Appearance.ForeColor = FARBE_ANZ_V
        B3_FSTD.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

    Private Sub B3_EZUL_Enter(sender As Object, e As EventArgs) Handles B3_EZUL.Enter
        B3_EZUL.Appearance.ForeColor = FARBE_AKT_V
        B3_EZUL.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Erschwernisszulage in €.")
        Me.Refresh()
    End Sub
    Private Sub B3_EZUL_KeyDown(sender As Object, e As KeyEventArgs) Handles B3_EZUL.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B3_FSTD.Focus()
            Case Keys.Down
                B3_LZUL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B3_LZUL.Focus()
            Case Keys.Tab
                B3_LZUL.Focus()

            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' From this field through B5_RZV_AKT, every Leave uses "##0.00", so amounts keep cents. For
    ''' example, 7.1 becomes 7.10, and 1234.5 becomes 1234.50 with no thousands separator, because
    ''' the # placeholders do not limit the number of integer digits.
    ''' </summary>
    Private Sub B3_EZUL_Leave(sender As Object, e As EventArgs) Handles B3_EZUL.Leave
        B3_EZUL.Value = iBSDec(B3_EZUL.Value).ToString("##0.00")
        B3_EZUL.Appearance.ForeColor = FARBE_ANZ_V
        B3_EZUL.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    Private Sub B3_LZUL_Enter(sender As Object, e As EventArgs) Handles B3_LZUL.Enter
        B3_LZUL.Appearance.ForeColor = FARBE_AKT_V
        B3_LZUL.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Leistungszulage in €.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The links run B3_EZUL ↔ B3_LZUL ↔ B3_SZUL; if a field is inserted, both its neighbours' Up
    ''' and Down targets must be changed.
    ''' </summary>
    Private Sub B3_LZUL_KeyDown(sender As Object, e As KeyEventArgs) Handles B3_LZUL.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B3_EZUL.Focus()
            Case Keys.Down
                B3_SZUL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B3_SZUL.Focus()
            Case Keys.Tab
                B3_SZUL.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' The allowance amount is normalised to two decimals, as with the other euro fields, before
    ''' the recalculation.
    ''' </summary>
    Private Sub B3_LZUL_Leave(sender As Object, e As EventArgs) Handles B3_LZUL.Leave
        B3_LZUL.Value = iBSDec(B3_LZUL.Value).ToString("##0.00")
        B3_LZUL.Appearance.ForeColor = FARBE_ANZ_V
        B3_LZUL.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    Private Sub B3_SZUL_Enter(sender As Object, e As EventArgs) Handles B3_SZUL.Enter
        B3_SZUL.Appearance.ForeColor = FARBE_AKT_V
        B3_SZUL.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Stammarbeiterzulage in €.")
        Me.Refresh()
    End Sub
    Private Sub B3_SZUL_KeyDown(sender As Object, e As KeyEventArgs) Handles B3_SZUL.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B3_LZUL.Focus()
            Case Keys.Down
                B3_VZUL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B3_VZUL.Focus()
            Case Keys.Tab
                B3_VZUL.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Same two-decimal rule: 150 is shown as 150.00 once focus leaves.
    ''' </summary>
    Private Sub B3_SZUL_Leave(sender As Object, e As EventArgs) Handles B3_SZUL.Leave
        B3_SZUL.Value = iBSDec(B3_SZUL.Value).ToString("##0.00")
        B3_SZUL.Appearance.ForeColor = FARBE_ANZ_V
        B3_SZUL.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    Private Sub B3_VZUL_Enter(sender As Object, e As EventArgs) Handles B3_VZUL.Enter
        B3_VZUL.Appearance.ForeColor = FARBE_AKT_V
        B3_VZUL.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Vermögensbildung in €.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down, Enter and Tab leave the B3 fields for B4_SOZ, the only B4 field here. B4_SOZ's Up
    ''' brings focus back to B3_VZUL.
    ''' </summary>
    Private Sub B3_VZUL_KeyDown(sender As Object, e As KeyEventArgs) Handles B3_VZUL.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B3_SZUL.Focus()
            Case Keys.Down
                B4_SOZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B4_SOZ.Focus()
            Case Keys.Tab
                B4_SOZ.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    Private Sub B3_VZUL_Leave(sender As Object, e As EventArgs) Handles B3_VZUL.Leave
        B3_VZUL.Value = iBSDec(B3_VZUL.Value).ToString("##0.00")
        B3_VZUL.Appearance.ForeColor = FARBE_ANZ_V
        B3_VZUL.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    Private Sub B4_SOZ_Enter(sender As Object, e As EventArgs) Handles B4_SOZ.Enter
        B4_SOZ.Appearance.ForeColor = FARBE_AKT_V
        B4_SOZ.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Sozialkostenfaktor")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' B4_SOZ sits between B3_VZUL and the B5 fields. Its Up and Down targets match B3_VZUL's Down
    ''' and B5_AUS_AKT's Up.
    ''' </summary>
    Private Sub B4_SOZ_KeyDown(sender As Object, e As KeyEventArgs) Handles B4_SOZ.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B3_VZUL.Focus()
            Case Keys.Down
                B5_AUS_AKT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B5_AUS_AKT.Focus()
            Case Keys.Tab
                B5_AUS_AKT.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' The social cost factor keeps two decimals, so 1.857 is stored as 1.86 before L_RECHNEN
    ''' multiplies or otherwise uses it.
    ''' </summary>
    Private Sub B4_SOZ_Leave(sender As Object, e As EventArgs) Handles B4_SOZ.Leave
        B4_SOZ.Value = iBSDec(B4_SOZ.Value).ToString("##0.00")
        B4_SOZ.Appearance.ForeColor = FARBE_ANZ_V
        B4_SOZ.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    ''' <summary>
    ''' The three B5 fields show the same status hint, so only the highlight colours tell the user
    ''' which of them is active.
    ''' </summary>
    Private Sub B5_AUS_AKT_Enter(sender As Object, e As EventArgs) Handles B5_AUS_AKT.Enter
        B5_AUS_AKT.Appearance.ForeColor = FARBE_AKT_V
        B5_AUS_AKT.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("je €/AK und Tag")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up leaves the B5 fields back to B4_SOZ; forward keys go to B5_REG_AKT.
    ''' </summary>
    Private Sub B5_AUS_AKT_KeyDown(sender As Object, e As KeyEventArgs) Handles B5_AUS_AKT.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B4_SOZ.Focus()
            Case Keys.Down
                B5_REG_AKT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B5_REG_AKT.Focus()
            Case Keys.Tab
                B5_REG_AKT.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Two decimals are kept for this daily amount, so 12 is shown as 12.00.
    ''' </summary>
    Private Sub B5_AUS_AKT_Leave(sender As Object, e As EventArgs) Handles B5_AUS_AKT.Leave
        B5_AUS_AKT.Value = iBSDec(B5_AUS_AKT.Value).ToString("##0.00")
        B5_AUS_AKT.Appearance.ForeColor = FARBE_ANZ_V
        B5_AUS_AKT.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    Private Sub B5_REG_AKT_Enter(sender As Object, e As EventArgs) Handles B5_REG_AKT.Enter
        B5_REG_AKT.Appearance.ForeColor = FARBE_AKT_V
        B5_REG_AKT.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("je €/AK und Tag")
        Me.Refresh()
    End Sub
    Private Sub B5_REG_AKT_KeyDown(sender As Object, e As KeyEventArgs) Handles B5_REG_AKT.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B5_AUS_AKT.Focus()
            Case Keys.Down
                B5_RZV_AKT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B5_RZV_AKT.Focus()
            Case Keys.Tab
                B5_RZV_AKT.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Same two-decimal normalisation as the other B5 fields, followed by the recalculation.
    ''' </summary>
    Private Sub B5_REG_AKT_Leave(sender As Object, e As EventArgs) Handles B5_REG_AKT.Leave
        B5_REG_AKT.Value = iBSDec(B5_REG_AKT.Value).ToString("##0.00")
        B5_REG_AKT.Appearance.ForeColor = FARBE_ANZ_V
        B5_REG_AKT.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

    Private Sub B5_RZV_AKT_Enter(sender As Object, e As EventArgs) Handles B5_RZV_AKT.Enter
        B5_RZV_AKT.Appearance.ForeColor = FARBE_AKT_V
        B5_RZV_AKT.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("je €/AK und Tag")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' This is the last KeyDown handler in the chain: Down, Enter and Tab give focus to B5_FKO_AKT,
    ''' which makes this field's Leave run and trigger L_RECHNEN.
    ''' </summary>
    Private Sub B5_RZV_AKT_KeyDown(sender As Object, e As KeyEventArgs) Handles B5_RZV_AKT.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                B5_REG_AKT.Focus()
            Case Keys.Down
                B5_FKO_AKT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                B5_FKO_AKT.Focus()
            Case Keys.Tab
                B5_FKO_AKT.Focus()
            Case Keys.End
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Leave runs whether focus moves by key or by mouse click, so L_RECHNEN is reached on every
    ''' exit from this field, not only through the KeyDown navigation.
    ''' </summary>
    Private Sub B5_RZV_AKT_Leave(sender As Object, e As EventArgs) Handles B5_RZV_AKT.Leave
        B5_RZV_AKT.Value = iBSDec(B5_RZV_AKT.Value).ToString("##0.00")
        B5_RZV_AKT.Appearance.ForeColor = FARBE_ANZ_V
        B5_RZV_AKT.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()
    End Sub

End Class
