' Handles focus, key navigation and lookup for the alternative position type fields APA2 to APA5
' and the supplementary position type fields NPA1 and NPA2. Up, Down and Enter move focus along
' one chain, APA1 → APA2 → … → APA5 → NPA1 → NPA2 → NPA3, so the two groups are walked as one
' column. Entering a field highlights it, sets a status hint and selects the matching row in the
' PAANZ grid. Leaving a field restores the display colours and checks the entry through L_LESE_PA,
' which sets the shared DollarStatus. A negative status clears the entry and keeps focus in the
' field.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Up goes to the previous field, while Down and Enter both go to the next one, so Enter acts
    ''' as a forward tab in this chain.
    ''' </summary>
    Private Sub APA2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles APA2.KeyDown

        ' KeyValue is an integer, so the raw code 127 can sit among the Keys members as a case.
        Select Case e.KeyValue
            Case Keys.Up
                APA1.Focus()
            Case Keys.Down
                APA3.Focus()
            Case Keys.Right
            ' Right, Left, PageDown, Home and End are listed with no action, and e.Handled is
            ' never set, so the editor still handles these keys itself.
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                APA3.Focus()
            Case 127
                ' PerformClick raises the Click event of F7 as if the button had been pressed, so
                ' whatever F7 does also runs from inside this field.
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' The order is colours, then status text, then validation, so the field looks inactive again
    ''' even when validation pulls focus back.
    ''' </summary>
    Private Sub APA2_Leave(sender As Object, e As EventArgs) Handles APA2.Leave

        ' BackColor wieder zuruecksetzen
        APA2.Appearance.ForeColor = FARBE_ANZ_V
        APA2.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        ' Refresh repaints at once, before the lookup below, which may take time or move focus.
        Refresh()

        ' A field with no value is not looked up. If the loose comparison with Nothing throws on
        ' the stored value, the field is set to an empty string and left without a lookup.
        Try
            If APA2.Value = Nothing Then Exit Sub
        Catch ex As Exception
            APA2.Value = ""
            Exit Sub
        End Try

        ' The entry is passed twice, once converted by iBSInt and once raw, so L_LESE_PA can
        ' resolve it either as a number or as text. The "A" marks an alternative position type,
        ' and the NPA fields pass "N".
        Call L_LESE_PA(iBSInt(APA2.Value), APA2.Value, "A")

        ' DollarStatus is read straight after L_LESE_PA, and a negative value means the lookup
        ' rejected the entry. The field is emptied and given focus again, so the user stays in it
        ' until the entry is accepted or blank.
        If DollarStatus < 0 Then
            APA2.Value = Nothing
            APA2.Focus()
            Exit Sub
        End If

        Dim I As UltraGridRow
        ' Finds the grid row for the accepted entry. A row matches if its PNR converts to the same
        ' integer or if its KUR equals the entry after Trim (the cell text is not trimmed). For
        ' example, an entry of "12" matches a row with PNR 12, and it also matches a row whose KUR
        ' is exactly "12".
        For Each I In PAANZ.Rows
            ' Or rather than OrElse, so both comparisons run on every row even when the first
            ' already matches.
            If iBSInt(I.Cells("PNR").Value) = iBSInt(APA2.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(APA2.Value).Trim Then
                ' Only the first matching row is activated and selected, because of Exit For. If
                ' no row matches, the grid selection stays as it was.
                I.Activated = True
                I.Selected = True
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Uses the active colour pair, which Leave swaps back to the display pair.
    ''' </summary>
    Private Sub APA2_Enter(sender As Object, e As EventArgs) Handles APA2.Enter

        APA2.Appearance.ForeColor = FARBE_AKT_V
        APA2.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Alternativpositionsart.")
        Refresh()

        ' The grid is synced only when the field already holds text, so tabbing into an empty
        ' field leaves the grid selection alone. The row match is the same one Leave uses.
        If iBSStr(APA2.Value) <> "" Then
            Dim I As UltraGridRow
            For Each I In PAANZ.Rows
                If iBSInt(I.Cells("PNR").Value) = iBSInt(APA2.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(APA2.Value).Trim Then
                    I.Activated = True
                    I.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as APA2, one step further down: Up to APA2, Down and Enter to APA4.
    ''' </summary>
    Private Sub APA3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles APA3.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                APA2.Focus()
            Case Keys.Down
                APA4.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                APA4.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Same validation as APA2_Leave: colours reset, lookup with "A", and focus held on a negative
    ''' DollarStatus.
    ''' </summary>
    Private Sub APA3_Leave(sender As Object, e As EventArgs) Handles APA3.Leave

        ' BackColor wieder zuruecksetzen
        APA3.Appearance.ForeColor = FARBE_ANZ_V
        APA3.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Refresh()

        Try
            If APA3.Value = Nothing Then Exit Sub
        Catch ex As Exception
            APA3.Value = ""
            Exit Sub
        End Try

        Call L_LESE_PA(iBSInt(APA3.Value), APA3.Value, "A")

        If DollarStatus < 0 Then
            APA3.Value = Nothing
            APA3.Focus()
            Exit Sub
        End If

        Dim I As UltraGridRow
        For Each I In PAANZ.Rows
            If iBSInt(I.Cells("PNR").Value) = iBSInt(APA3.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(APA3.Value).Trim Then
                I.Activated = True
                I.Selected = True
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same highlighting and grid sync as APA2_Enter, keyed on APA3's value.
    ''' </summary>
    Private Sub APA3_Enter(sender As Object, e As EventArgs) Handles APA3.Enter

        APA3.Appearance.ForeColor = FARBE_AKT_V
        APA3.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Alternativpositionsart.")
        Refresh()

        If iBSStr(APA3.Value) <> "" Then
            Dim I As UltraGridRow
            For Each I In PAANZ.Rows
                If iBSInt(I.Cells("PNR").Value) = iBSInt(APA3.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(APA3.Value).Trim Then
                    I.Activated = True
                    I.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Up to APA3, Down and Enter to APA5, and 127 clicks F7 as in the other fields.
    ''' </summary>
    Private Sub APA4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles APA4.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                APA3.Focus()
            Case Keys.Down
                APA5.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                APA5.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Same as the other alternative fields, with APA4's value looked up as an "A" position type.
    ''' </summary>
    Private Sub APA4_Leave(sender As Object, e As EventArgs) Handles APA4.Leave

        ' BackColor wieder zuruecksetzen
        APA4.Appearance.ForeColor = FARBE_ANZ_V
        APA4.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Refresh()

        Try
            If APA4.Value = Nothing Then Exit Sub
        Catch ex As Exception
            APA4.Value = ""
            Exit Sub
        End Try

        Call L_LESE_PA(iBSInt(APA4.Value), APA4.Value, "A")

        If DollarStatus < 0 Then
            APA4.Value = Nothing
            APA4.Focus()
            Exit Sub
        End If

        Dim I As UltraGridRow
        For Each I In PAANZ.Rows
            If iBSInt(I.Cells("PNR").Value) = iBSInt(APA4.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(APA4.Value).Trim Then
                I.Activated = True
                I.Selected = True
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Highlights APA4 and, if it holds a value, selects the first PAANZ row whose PNR or KUR
    ''' matches it.
    ''' </summary>
    Private Sub APA4_Enter(sender As Object, e As EventArgs) Handles APA4.Enter

        APA4.Appearance.ForeColor = FARBE_AKT_V
        APA4.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Alternativpositionsart.")
        Refresh()

        If iBSStr(APA4.Value) <> "" Then
            Dim I As UltraGridRow
            For Each I In PAANZ.Rows
                If iBSInt(I.Cells("PNR").Value) = iBSInt(APA4.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(APA4.Value).Trim Then
                    I.Activated = True
                    I.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The last alternative field hands Down and Enter to NPA1, so the cursor runs straight into
    ''' the supplementary group.
    ''' </summary>
    Private Sub APA5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles APA5.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                APA4.Focus()
            Case Keys.Down
                NPA1.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NPA1.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Same validation as APA2_Leave, applied to APA5 with the "A" flag.
    ''' </summary>
    Private Sub APA5_Leave(sender As Object, e As EventArgs) Handles APA5.Leave

        ' BackColor wieder zuruecksetzen
        APA5.Appearance.ForeColor = FARBE_ANZ_V
        APA5.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Refresh()

        Try
            If APA5.Value = Nothing Then Exit Sub
        Catch ex As Exception
            APA5.Value = ""
            Exit Sub
        End Try

        Call L_LESE_PA(iBSInt(APA5.Value), APA5.Value, "A")

        If DollarStatus < 0 Then
            APA5.Value = Nothing
            APA5.Focus()
            Exit Sub
        End If

        Dim I As UltraGridRow
        For Each I In PAANZ.Rows
            If iBSInt(I.Cells("PNR").Value) = iBSInt(APA5.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(APA5.Value).Trim Then
                I.Activated = True
                I.Selected = True
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same highlighting and grid sync as the other alternative fields, keyed on APA5.
    ''' </summary>
    Private Sub APA5_Enter(sender As Object, e As EventArgs) Handles APA5.Enter

        APA5.Appearance.ForeColor = FARBE_AKT_V
        APA5.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Alternativpositionsart.")
        Refresh()

        If iBSStr(APA5.Value) <> "" Then
            Dim I As UltraGridRow
            For Each I In PAANZ.Rows
                If iBSInt(I.Cells("PNR").Value) = iBSInt(APA5.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(APA5.Value).Trim Then
                    I.Activated = True
                    I.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Up from the first supplementary field goes back to APA5, the last alternative field, so the
    ''' chain can be walked in both directions.
    ''' </summary>
    Private Sub NPA1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NPA1.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                APA5.Focus()
            Case Keys.Down
                NPA2.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NPA2.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Matches the alternative-field Leave handlers except for the "N" flag passed to L_LESE_PA.
    ''' </summary>
    Private Sub NPA1_Leave(sender As Object, e As EventArgs) Handles NPA1.Leave

        ' BackColor wieder zuruecksetzen
        NPA1.Appearance.ForeColor = FARBE_ANZ_V
        NPA1.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Refresh()

        Try
            If NPA1.Value = Nothing Then Exit Sub
        Catch ex As Exception
            NPA1.Value = ""
            Exit Sub
        End Try

        ' "N" marks a supplementary position type for the lookup. DollarStatus is still the signal
        ' checked below.
        Call L_LESE_PA(iBSInt(NPA1.Value), NPA1.Value, "N")

        If DollarStatus < 0 Then
            NPA1.Value = Nothing
            NPA1.Focus()
            Exit Sub
        End If

        Dim I As UltraGridRow
        For Each I In PAANZ.Rows
            If iBSInt(I.Cells("PNR").Value) = iBSInt(NPA1.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(NPA1.Value).Trim Then
                I.Activated = True
                I.Selected = True
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' The status text names the supplementary position type. Otherwise this works like the
    ''' alternative Enter handlers.
    ''' </summary>
    Private Sub NPA1_Enter(sender As Object, e As EventArgs) Handles NPA1.Enter

        NPA1.Appearance.ForeColor = FARBE_AKT_V
        NPA1.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Nachtragspositionsart.")
        Refresh()

        If iBSStr(NPA1.Value) <> "" Then
            Dim I As UltraGridRow
            For Each I In PAANZ.Rows
                If iBSInt(I.Cells("PNR").Value) = iBSInt(NPA1.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(NPA1.Value).Trim Then
                    I.Activated = True
                    I.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Up to NPA1, Down and Enter to NPA3, and 127 clicks F7.
    ''' </summary>
    Private Sub NPA2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NPA2.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NPA1.Focus()
            Case Keys.Down
                NPA3.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NPA3.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Highlights NPA2 and, if it holds a value, selects the first PAANZ row whose PNR or KUR
    ''' matches it, as the other Enter handlers do.
    ''' </summary>
    Private Sub NPA2_Enter(sender As Object, e As EventArgs) Handles NPA2.Enter

        NPA2.Appearance.ForeColor = FARBE_AKT_V
        NPA2.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Nachtragspositionsart.")
        Refresh()

        If iBSStr(NPA2.Value) <> "" Then
            Dim I As UltraGridRow
            For Each I In PAANZ.Rows
                If iBSInt(I.Cells("PNR").Value) = iBSInt(NPA2.Value) Or iBSStr(I.Cells("KUR").Value) = iBSStr(NPA2.Value).Trim Then
                    I.Activated = True
                    I.Selected = True
                    Exit For
                End If
            Next
        End If

    End Sub

End Class
