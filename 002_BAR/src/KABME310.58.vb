' Handles focus, keyboard and formatting for the factor input and the from/to (VON/BIS)
' position-number fields of the KABME310 form. Each number field has three handlers. Enter
' highlights it or passes focus on. KeyDown moves focus through the fields in a fixed order. Leave
' restores the colours, pads the value with leading zeros and fills an empty BIS field from its
' VON field. Field lengths come from the shared BAR_Global digit counts G_OZST5…G_OZST1 and
' G_OZPOS. A count of zero hides that level by sending focus past its field.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Gives the factor field the FARBE_AKT colour pair while focused and shows a status hint;
    ''' Leave undoes both with the FARBE_ANZ pair.
    ''' </summary>
    Private Sub GB_FAK_FAK_Enter(sender As Object, e As EventArgs) Handles GB_FAK_FAK.Enter
        GB_FAK_FAK.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        GB_FAK_FAK.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Mit diesem Faktor werden die LV Mengen multipliziert!")
    End Sub

    ''' <summary>
    ''' VB Select Case does not fall through, so the bodiless cases (right, left, page down, home)
    ''' do nothing. Up goes to GB_FAK_BTX, and End, Tab, Enter and down all go to GB_FAK_OK.
    ''' </summary>
    Private Sub GB_FAK_FAK_KeyDown(sender As Object, e As KeyEventArgs) Handles GB_FAK_FAK.KeyDown
        Select Case e.KeyValue
            Case 38 ' Pfeil nach Oben
                GB_FAK_BTX.Focus()
            Case 40 ' Pfeil nach Unten
                GB_FAK_OK.Focus()
            Case 39 ' Pfeil Rechts
            Case 37 ' Pfeil nach Links
            Case 34 ' Seite nach unten
            Case 36 ' Pos 1
            Case 35 ' Ende
                GB_FAK_OK.Focus()
            Case 9 ' Tabulator
                GB_FAK_OK.Focus()
            Case 13 ' Enter
                GB_FAK_OK.Focus()
            ' Key value 127 is forwarded to the F7 button as a click, as in every KeyDown handler
            ' here.
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    Private Sub GB_FAK_FAK_Leave(sender As Object, e As EventArgs) Handles GB_FAK_FAK.Leave
        ' Reformats the factor through iBSDec with the pattern #0.000, giving at least one integer
        ' digit and exactly three decimals. A value of 1.5 becomes 1.500, and 0.25 becomes 0.250.
        ' The decimal separator follows the current culture.
        GB_FAK_FAK.Value = CStr(iBSDec(GB_FAK_FAK.Value).ToString("#0.000"))
        iBS_SetStatusText("")
        GB_FAK_FAK.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        GB_FAK_FAK.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' When G_OZST5 is zero this level is unused and focus moves on to ST4. If ST4 is also zero,
    ''' its own Enter moves focus again, so skipping cascades down to the first level with digits.
    ''' POS_VON ends the chain.
    ''' </summary>
    Private Sub GB_FAK_ST5_VON_Enter(sender As Object, e As EventArgs) Handles GB_FAK_ST5_VON.Enter
        If BAR_Global.G_OZST5 = 0 Then
            GB_FAK_ST4_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            GB_FAK_ST5_VON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
            GB_FAK_ST5_VON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
            ' MaxLength caps input at the configured digit count, which also makes it the target
            ' width for the zero padding in Leave.
            GB_FAK_ST5_VON.MaxLength = BAR_Global.G_OZST5
        End If
    End Sub

    ''' <summary>
    ''' Up keeps focus on this field because ST5_VON is the top of the VON column. Enter and down
    ''' both step to ST4_VON.
    ''' </summary>
    Private Sub GB_FAK_ST5_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles GB_FAK_ST5_VON.KeyDown
        Select Case e.KeyValue
            Case 38 ' Pfeil nach Oben
                GB_FAK_ST5_VON.Focus()
            Case 40 ' Pfeil nach Unten
                GB_FAK_ST4_VON.Focus()
            ' Right, left, page down, home and End do nothing here. Only the factor field acts on
            ' End.
            Case 39 ' Pfeil Rechts
            Case 37 ' Pfeil nach Links
            Case 34 ' Seite nach unten
            Case 36 ' Pos 1
            Case 35 ' Ende
            Case 13 ' Enter
                GB_FAK_ST4_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Runs on every exit, including the immediate exit when Enter skips an unused level. In that
    ''' case G_OZST5 is zero, the padding loop never runs and only the BIS default is applied.
    ''' </summary>
    Private Sub GB_FAK_ST5_VON_Leave(sender As Object, e As EventArgs) Handles GB_FAK_ST5_VON.Leave
        iBS_SetStatusText("")
        GB_FAK_ST5_VON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        GB_FAK_ST5_VON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        If GB_FAK_ST5_VON.Value <> "" Then
            ' Prepends "0" until the text reaches the digit count. With G_OZST5 = 3, an input of 7
            ' becomes 007. Empty input is left empty so the level stays unrestricted.
            While GB_FAK_ST5_VON.TextLength < BAR_Global.G_OZST5
                GB_FAK_ST5_VON.Value = 0 & GB_FAK_ST5_VON.Value
            End While
        End If
        ' A blank upper bound defaults to the lower bound, so a single entry selects exactly one
        ' number. Typing 007 here leaves ST5_BIS at 007 unless something was already entered
        ' there.
        If GB_FAK_ST5_BIS.Value = "" Then
            GB_FAK_ST5_BIS.Value = GB_FAK_ST5_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' Same skip rule as ST5: a zero G_OZST4 passes focus to ST3_VON.
    ''' </summary>
    Private Sub GB_FAK_ST4_VON_Enter(sender As Object, e As EventArgs) Handles GB_FAK_ST4_VON.Enter
        If BAR_Global.G_OZST4 = 0 Then
            GB_FAK_ST3_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            GB_FAK_ST4_VON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
            GB_FAK_ST4_VON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
            GB_FAK_ST4_VON.MaxLength = BAR_Global.G_OZST4
        End If
    End Sub

    ''' <summary>
    ''' Middle of the VON column: up goes to ST5_VON, and down or Enter goes to ST3_VON.
    ''' </summary>
    Private Sub GB_FAK_ST4_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles GB_FAK_ST4_VON.KeyDown
        Select Case e.KeyValue
            Case 38 ' Pfeil nach Oben
                GB_FAK_ST5_VON.Focus()
            Case 40 ' Pfeil nach Unten
                GB_FAK_ST3_VON.Focus()
            Case 39 ' Pfeil Rechts
            Case 37 ' Pfeil nach Links
            Case 34 ' Seite nach unten
            Case 36 ' Pos 1
            Case 35 ' Ende
            Case 13 ' Enter
                GB_FAK_ST3_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Pads to G_OZST4 digits and copies the result into ST4_BIS only when that field is blank, so
    ''' an upper bound typed earlier is kept.
    ''' </summary>
    Private Sub GB_FAK_ST4_VON_Leave(sender As Object, e As EventArgs) Handles GB_FAK_ST4_VON.Leave
        iBS_SetStatusText("")
        GB_FAK_ST4_VON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        GB_FAK_ST4_VON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        If GB_FAK_ST4_VON.Value <> "" Then
            While GB_FAK_ST4_VON.TextLength < BAR_Global.G_OZST4
                GB_FAK_ST4_VON.Value = 0 & GB_FAK_ST4_VON.Value
            End While
        End If
        If GB_FAK_ST4_BIS.Value = "" Then
            GB_FAK_ST4_BIS.Value = GB_FAK_ST4_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' A zero G_OZST3 passes focus to ST2_VON, which may pass it further down.
    ''' </summary>
    Private Sub GB_FAK_ST3_VON_Enter(sender As Object, e As EventArgs) Handles GB_FAK_ST3_VON.Enter
        If BAR_Global.G_OZST3 = 0 Then
            GB_FAK_ST2_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            GB_FAK_ST3_VON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
            GB_FAK_ST3_VON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
            GB_FAK_ST3_VON.MaxLength = BAR_Global.G_OZST3
        End If
    End Sub

    Private Sub GB_FAK_ST3_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles GB_FAK_ST3_VON.KeyDown
        Select Case e.KeyValue
            Case 38 ' Pfeil nach Oben
                GB_FAK_ST4_VON.Focus()
            Case 40 ' Pfeil nach Unten
                GB_FAK_ST2_VON.Focus()
            Case 39 ' Pfeil Rechts
            Case 37 ' Pfeil nach Links
            Case 34 ' Seite nach unten
            Case 36 ' Pos 1
            Case 35 ' Ende
            Case 13 ' Enter
                GB_FAK_ST2_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Same padding and BIS default as the other levels, with width G_OZST3. For example, 12 with
    ''' G_OZST3 = 4 becomes 0012.
    ''' </summary>
    Private Sub GB_FAK_ST3_VON_Leave(sender As Object, e As EventArgs) Handles GB_FAK_ST3_VON.Leave
        iBS_SetStatusText("")
        GB_FAK_ST3_VON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        GB_FAK_ST3_VON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        If GB_FAK_ST3_VON.Value <> "" Then
            While GB_FAK_ST3_VON.TextLength < BAR_Global.G_OZST3
                GB_FAK_ST3_VON.Value = 0 & GB_FAK_ST3_VON.Value
            End While
        End If
        If GB_FAK_ST3_BIS.Value = "" Then
            GB_FAK_ST3_BIS.Value = GB_FAK_ST3_VON.Value
        End If
    End Sub

    Private Sub GB_FAK_ST2_VON_Enter(sender As Object, e As EventArgs) Handles GB_FAK_ST2_VON.Enter
        If BAR_Global.G_OZST2 = 0 Then
            GB_FAK_ST1_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            GB_FAK_ST2_VON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
            GB_FAK_ST2_VON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
            GB_FAK_ST2_VON.MaxLength = BAR_Global.G_OZST2
            ' Forces an immediate repaint after the colour change. Only this level's Enter handler
            ' does this.
            Me.Refresh()
        End If
    End Sub

    Private Sub GB_FAK_ST2_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles GB_FAK_ST2_VON.KeyDown
        Select Case e.KeyValue
            Case 38 ' Pfeil nach Oben
                GB_FAK_ST3_VON.Focus()
            Case 40 ' Pfeil nach Unten
                GB_FAK_ST1_VON.Focus()
            Case 39 ' Pfeil Rechts
            Case 37 ' Pfeil nach Links
            Case 34 ' Seite nach unten
            Case 36 ' Pos 1
            Case 35 ' Ende
            Case 13 ' Enter
                GB_FAK_ST1_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' With G_OZST2 = 2, an input of 5 is stored as 05, and ST2_BIS becomes 05 if it was blank.
    ''' </summary>
    Private Sub GB_FAK_ST2_VON_Leave(sender As Object, e As EventArgs) Handles GB_FAK_ST2_VON.Leave
        iBS_SetStatusText("")
        GB_FAK_ST2_VON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        GB_FAK_ST2_VON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        If GB_FAK_ST2_VON.Value <> "" Then
            While GB_FAK_ST2_VON.TextLength < BAR_Global.G_OZST2
                GB_FAK_ST2_VON.Value = 0 & GB_FAK_ST2_VON.Value
            End While
        End If
        If GB_FAK_ST2_BIS.Value = "" Then
            GB_FAK_ST2_BIS.Value = GB_FAK_ST2_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' ST1 is the last skippable VON level. A zero G_OZST1 sends focus to POS_VON, which has no
    ''' skip rule.
    ''' </summary>
    Private Sub GB_FAK_ST1_VON_Enter(sender As Object, e As EventArgs) Handles GB_FAK_ST1_VON.Enter
        If BAR_Global.G_OZST1 = 0 Then
            GB_FAK_POS_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            GB_FAK_ST1_VON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
            GB_FAK_ST1_VON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
            GB_FAK_ST1_VON.MaxLength = BAR_Global.G_OZST1
        End If
    End Sub

    Private Sub GB_FAK_ST1_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles GB_FAK_ST1_VON.KeyDown
        Select Case e.KeyValue
            Case 38 ' Pfeil nach Oben
                GB_FAK_ST2_VON.Focus()
            Case 40 ' Pfeil nach Unten
                GB_FAK_POS_VON.Focus()
            Case 39 ' Pfeil Rechts
            Case 37 ' Pfeil nach Links
            Case 34 ' Seite nach unten
            Case 36 ' Pos 1
            Case 35 ' Ende
            Case 13 ' Enter
                GB_FAK_POS_VON.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Pads to G_OZST1 digits and then fills a blank ST1_BIS from ST1_VON.
    ''' </summary>
    Private Sub GB_FAK_ST1_VON_Leave(sender As Object, e As EventArgs) Handles GB_FAK_ST1_VON.Leave
        iBS_SetStatusText("")
        GB_FAK_ST1_VON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        GB_FAK_ST1_VON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        If GB_FAK_ST1_VON.Value <> "" Then
            While GB_FAK_ST1_VON.TextLength < BAR_Global.G_OZST1
                GB_FAK_ST1_VON.Value = 0 & GB_FAK_ST1_VON.Value
            End While
        End If
        If GB_FAK_ST1_BIS.Value = "" Then
            GB_FAK_ST1_BIS.Value = GB_FAK_ST1_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' Unlike the ST levels, POS_VON never redirects focus, so it always ends the skip cascade of
    ''' the VON column. Its length comes from G_OZPOS.
    ''' </summary>
    Private Sub GB_FAK_POS_VON_Enter(sender As Object, e As EventArgs) Handles GB_FAK_POS_VON.Enter
        iBS_SetStatusText("Positionsnummer")
        GB_FAK_POS_VON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        GB_FAK_POS_VON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        GB_FAK_POS_VON.MaxLength = BAR_Global.G_OZPOS
    End Sub

    ''' <summary>
    ''' Down, Tab and Enter cross from the bottom of the VON column to the top of the BIS column at
    ''' ST5_BIS. If G_OZST5 is zero, that field's Enter handler moves focus further down the BIS
    ''' column.
    ''' </summary>
    Private Sub GB_FAK_POS_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles GB_FAK_POS_VON.KeyDown
        Select Case e.KeyValue
            Case 38 ' Pfeil nach Oben
                GB_FAK_ST1_VON.Focus()
            Case 40 ' Pfeil nach Unten
                GB_FAK_ST5_BIS.Focus()
            Case 39 ' Pfeil Rechts
            Case 37 ' Pfeil nach Links
            Case 34 ' Seite nach unten
            Case 36 ' Pos 1
            Case 35 ' Ende
            Case 9 ' Tabulator
                GB_FAK_ST5_BIS.Focus()
            Case 13 ' Enter
                GB_FAK_ST5_BIS.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    Private Sub GB_FAK_POS_VON_Leave(sender As Object, e As EventArgs) Handles GB_FAK_POS_VON.Leave
        iBS_SetStatusText("")
        GB_FAK_POS_VON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        GB_FAK_POS_VON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        If GB_FAK_POS_VON.Value <> "" Then
            ' With G_OZPOS = 4, an entry of 15 becomes 0015, and POS_BIS receives 0015 when blank.
            While GB_FAK_POS_VON.TextLength < BAR_Global.G_OZPOS
                GB_FAK_POS_VON.Value = 0 & GB_FAK_POS_VON.Value
            End While
        End If
        If GB_FAK_POS_BIS.Value = "" Then
            GB_FAK_POS_BIS.Value = GB_FAK_POS_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' The BIS column repeats the VON skip chain: a zero G_OZST5 passes focus to ST4_BIS, and so on
    ''' down.
    ''' </summary>
    Private Sub GB_FAK_ST5_BIS_Enter(sender As Object, e As EventArgs) Handles GB_FAK_ST5_BIS.Enter
        If BAR_Global.G_OZST5 = 0 Then
            GB_FAK_ST4_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            GB_FAK_ST5_BIS.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
            GB_FAK_ST5_BIS.Appearance.BackColor = BAR_Global.FARBE_AKT_H
            GB_FAK_ST5_BIS.MaxLength = BAR_Global.G_OZST5
        End If
    End Sub

    ''' <summary>
    ''' Up keeps focus here because ST5_BIS is the top of the BIS column. There is no key route back
    ''' to POS_VON.
    ''' </summary>
    Private Sub GB_FAK_ST5_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles GB_FAK_ST5_BIS.KeyDown
        Select Case e.KeyValue
            Case 38 ' Pfeil nach Oben
                GB_FAK_ST5_BIS.Focus()
            Case 40 ' Pfeil nach Unten
                GB_FAK_ST4_BIS.Focus()
            Case 39 ' Pfeil Rechts
            Case 37 ' Pfeil nach Links
            Case 34 ' Seite nach unten
            Case 36 ' Pos 1
            Case 35 ' Ende
            Case 13 ' Enter
                GB_FAK_ST4_BIS.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Pads its own value first. The later empty check can only be true when nothing was typed,
    ''' because padding runs only on non-empty text.
    ''' </summary>
    Private Sub GB_FAK_ST5_BIS_Leave(sender As Object, e As EventArgs) Handles GB_FAK_ST5_BIS.Leave
        iBS_SetStatusText("")
        GB_FAK_ST5_BIS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        GB_FAK_ST5_BIS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        If GB_FAK_ST5_BIS.Value <> "" Then
            While GB_FAK_ST5_BIS.TextLength < BAR_Global.G_OZST5
                GB_FAK_ST5_BIS.Value = 0 & GB_FAK_ST5_BIS.Value
            End While
        End If
        ' Leaving the upper bound blank makes it equal the lower bound. With ST5_VON = 003 and an
        ' empty ST5_BIS, the range becomes 003 to 003.
        If GB_FAK_ST5_BIS.Value = "" Then
            GB_FAK_ST5_BIS.Value = GB_FAK_ST5_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' A zero G_OZST4 passes focus to ST3_BIS.
    ''' </summary>
    Private Sub GB_FAK_ST4_BIS_Enter(sender As Object, e As EventArgs) Handles GB_FAK_ST4_BIS.Enter
        If BAR_Global.G_OZST4 = 0 Then
            GB_FAK_ST3_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            GB_FAK_ST4_BIS.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
            GB_FAK_ST4_BIS.Appearance.BackColor = BAR_Global.FARBE_AKT_H
            GB_FAK_ST4_BIS.MaxLength = BAR_Global.G_OZST4
        End If
    End Sub

    ''' <summary>
    ''' Up returns to ST5_BIS, and down or Enter moves to ST3_BIS, mirroring the VON column.
    ''' </summary>
    Private Sub GB_FAK_ST4_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles GB_FAK_ST4_BIS.KeyDown
        Select Case e.KeyValue
            Case 38 ' Pfeil nach Oben
                GB_FAK_ST5_BIS.Focus()
            Case 40 ' Pfeil nach Unten
                GB_FAK_ST3_BIS.Focus()
            Case 39 ' Pfeil Rechts
            Case 37 ' Pfeil nach Links
            Case 34 ' Seite nach unten
            Case 36 ' Pos 1
            Case 35 ' Ende
            Case 13 ' Enter
                GB_FAK_ST3_BIS.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Pads to G_OZST4 digits. If left blank, the field takes ST4_VON's already padded value,
    ''' because VON's Leave ran earlier in the normal key order.
    ''' </summary>
    Private Sub GB_FAK_ST4_BIS_Leave(sender As Object, e As EventArgs) Handles GB_FAK_ST4_BIS.Leave
        iBS_SetStatusText("")
        GB_FAK_ST4_BIS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        GB_FAK_ST4_BIS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        If GB_FAK_ST4_BIS.Value <> "" Then
            While GB_FAK_ST4_BIS.TextLength < BAR_Global.G_OZST4
                GB_FAK_ST4_BIS.Value = 0 & GB_FAK_ST4_BIS.Value
            End While
        End If
        If GB_FAK_ST4_BIS.Value = "" Then
            GB_FAK_ST4_BIS.Value = GB_FAK_ST4_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' A zero G_OZST3 passes focus to ST2_BIS, which can skip further if its level is also unused.
    ''' </summary>
    Private Sub GB_FAK_ST3_BIS_Enter(sender As Object, e As EventArgs) Handles GB_FAK_ST3_BIS.Enter
        If BAR_Global.G_OZST3 = 0 Then
            GB_FAK_ST2_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            GB_FAK_ST3_BIS.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
            GB_FAK_ST3_BIS.Appearance.BackColor = BAR_Global.FARBE_AKT_H
            GB_FAK_ST3_BIS.MaxLength = BAR_Global.G_OZST3
        End If
    End Sub

    ''' <summary>
    ''' Up goes to ST4_BIS, and down or Enter goes to ST2_BIS. Key value 127 clicks F7 as everywhere
    ''' else.
    ''' </summary>
    Private Sub GB_FAK_ST3_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles GB_FAK_ST3_BIS.KeyDown
        Select Case e.KeyValue
            Case 38 ' Pfeil nach Oben
                GB_FAK_ST4_BIS.Focus()
            Case 40 ' Pfeil nach Unten
                GB_FAK_ST2_BIS.Focus()
            Case 39 ' Pfeil Rechts
            Case 37 ' Pfeil nach Links
            Case 34 ' Seite nach unten
            Case 36 ' Pos 1
            Case 35 ' Ende
            Case 13 ' Enter
                GB_FAK_ST2_BIS.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

End Class
