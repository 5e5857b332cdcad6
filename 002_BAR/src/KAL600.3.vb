' Wires the keyboard entry fields of the KAL600 form for one hourly-wage block and the start of a
' construction-time block, all as Enter, KeyDown and Leave handlers. Each field follows the same
' cycle: Enter paints it in the active colours and shows a prompt in the status bar, KeyDown moves
' focus to the neighbouring field, and Leave normalizes the typed value, restores the display
' colours, clears the status bar and calls L_RECHNEN. Focus runs in one fixed chain: A3 count, A3
' wage, then worker rows 6 down to 1 (count before wage each time), then B2_BZN and B2_BZ. The
' colour pairs and the text formats are shared state that every handler in the chain relies on.
Imports GL

Partial Public Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " EREIGNISSE BAUSTEINE "

#Region "Stundenlohn A3"

    ''' <summary>
    ''' Marks the A3 count field as the current input. The FARBE_AKT pair is used only on Enter and
    ''' the FARBE_ANZ pair only on Leave, so a field shows the active colours exactly while it has
    ''' focus.
    ''' </summary>
    Private Sub B1_A3_ANZ_Enter(sender As Object, e As System.EventArgs) Handles B1_A3_ANZ.Enter

        B1_A3_ANZ.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_A3_ANZ.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Anzahl")
        ' Refresh repaints at once, so the new colours and status text appear before the user
        ' types, without waiting for the next idle paint.
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' The A3 count is the top of the focus chain, so Up arrow does nothing here. Down arrow, Enter
    ''' and Tab all move to the A3 wage field.
    ''' </summary>
    Private Sub B1_A3_ANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_A3_ANZ.KeyDown

        ' KeyValue holds the Windows virtual-key code: 37 to 40 are left, up, right and down, 13
        ' Enter, 9 Tab, 33 and 34 PageUp and PageDown, 35 End, 36 Home. Nothing follows the
        ' Select, so the Exit Sub cases act the same as keys that are not listed at all. e.Handled
        ' is never set, so the key still reaches the control as well.
        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                Exit Sub
            Case 40 : 'Pfeil runter
                B1_A3_LON.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_A3_LON.Focus()
            Case 9 'Tabulator
                B1_A3_LON.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    ''' <summary>
    ''' Normalizes the A3 count, switches back to the display colours and recalculates. This is the
    ''' same sequence every Leave handler in this block follows.
    ''' </summary>
    Private Sub B1_A3_ANZ_Leave(sender As Object, e As System.EventArgs) Handles B1_A3_ANZ.Leave

        ' Unlike the worker rows, the A3 count is parsed as a decimal and written back with two
        ' decimals. For example, 2.5 becomes "2.50", 3 becomes "3.00" and 0.5 becomes "0.50",
        ' because the final "0.00" placeholders always print. The decimal separator follows the
        ' current culture.
        B1_A3_ANZ.Value = iBSDec(B1_A3_ANZ.Value).ToString("##0.00")
        B1_A3_ANZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_A3_ANZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' L_RECHNEN runs after the write-back, so it reads the normalized text rather than the raw
        ' input. It runs on every Leave, even when the value did not change.
        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' Highlights the A3 wage field and shows "Stundenlohn" as the prompt, using the same colour
    ''' pair as every Enter handler.
    ''' </summary>
    Private Sub B1_A3_LON_Enter(sender As Object, e As System.EventArgs) Handles B1_A3_LON.Enter

        B1_A3_LON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_A3_LON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Stundenlohn")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow returns to the A3 count. Down arrow, Enter and Tab jump to the count of worker row
    ''' 6, because the worker rows are visited in descending order from 6 to 1.
    ''' </summary>
    Private Sub B1_A3_LON_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_A3_LON.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_A3_ANZ.Focus()
            Case 40 : 'Pfeil runter
                B1_L6_ANZ.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L6_ANZ.Focus()
            Case 9 'Tabulator
                B1_L6_ANZ.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_A3_LON_Leave(sender As Object, e As System.EventArgs) Handles B1_A3_LON.Leave

        ' Wages are always stored with two decimals. For example, 18.5 becomes "18.50" and 21
        ' becomes "21.00" before the recalculation reads it.
        B1_A3_LON.Value = iBSDec(B1_A3_LON.Value).ToString("##0.00")
        B1_A3_LON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_A3_LON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' Recalculates with the normalized wage, so any result derived from it is refreshed as
        ' soon as focus leaves the field.
        L_RECHNEN()

    End Sub

#End Region

#Region "Stundenlohn, Arbeiter 6"

    ''' <summary>
    ''' Row 6 is the first worker row reached from the A3 block. Its count field gets the same
    ''' active colours and "Anzahl" prompt as the A3 count.
    ''' </summary>
    Private Sub B1_L6_ANZ_Enter(sender As Object, e As System.EventArgs) Handles B1_L6_ANZ.Enter

        B1_L6_ANZ.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L6_ANZ.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Anzahl")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow goes back to the A3 wage, which links this row to the block above. Down arrow,
    ''' Enter and Tab move to the row 6 wage.
    ''' </summary>
    Private Sub B1_L6_ANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L6_ANZ.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_A3_LON.Focus()
            Case 40 : 'Pfeil runter
                B1_L6_LON.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L6_LON.Focus()
            Case 9 'Tabulator
                B1_L6_LON.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L6_ANZ_Leave(sender As Object, e As System.EventArgs) Handles B1_L6_ANZ.Leave

        ' Worker counts go through iBSInt and the "##0" format, so they are shown without
        ' decimals. For example, 4 stays "4", and 0 prints as "0" because the last placeholder is
        ' a zero.
        B1_L6_ANZ.Value = iBSInt(B1_L6_ANZ.Value).ToString("##0")
        B1_L6_ANZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L6_ANZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' The recalculation sees the integer form of the count, not the text as typed.
        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' Activates the row 6 wage field. The prompt is the same as for every other wage field.
    ''' </summary>
    Private Sub B1_L6_LON_Enter(sender As Object, e As System.EventArgs) Handles B1_L6_LON.Enter

        B1_L6_LON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L6_LON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Stundenlohn")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow returns to the row 6 count. Down arrow, Enter and Tab continue to the row 5 count,
    ''' one row further down the descending chain.
    ''' </summary>
    Private Sub B1_L6_LON_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L6_LON.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L6_ANZ.Focus()
            Case 40 : 'Pfeil runter
                B1_L5_ANZ.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L5_ANZ.Focus()
            Case 9 'Tabulator
                B1_L5_ANZ.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L6_LON_Leave(sender As Object, e As System.EventArgs) Handles B1_L6_LON.Leave

        ' Same two-decimal normalization as every wage field, for example 19 becomes "19.00".
        B1_L6_LON.Value = iBSDec(B1_L6_LON.Value).ToString("##0.00")
        B1_L6_LON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L6_LON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

#End Region

#Region "Stundenlohn, Arbeiter 5"

    ''' <summary>
    ''' Activates the row 5 count with the shared active colours and the "Anzahl" prompt.
    ''' </summary>
    Private Sub B1_L5_ANZ_Enter(sender As Object, e As System.EventArgs) Handles B1_L5_ANZ.Enter

        B1_L5_ANZ.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L5_ANZ.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Anzahl")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow steps back to the row 6 wage. The other moving keys go on to the row 5 wage.
    ''' </summary>
    Private Sub B1_L5_ANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L5_ANZ.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L6_LON.Focus()
            Case 40 : 'Pfeil runter
                B1_L5_LON.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L5_LON.Focus()
            Case 9 'Tabulator
                B1_L5_LON.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L5_ANZ_Leave(sender As Object, e As System.EventArgs) Handles B1_L5_ANZ.Leave

        ' Row 5 count is stored as a whole number in "##0" form, like the other worker counts.
        B1_L5_ANZ.Value = iBSInt(B1_L5_ANZ.Value).ToString("##0")
        B1_L5_ANZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L5_ANZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' Activates the row 5 wage field.
    ''' </summary>
    Private Sub B1_L5_LON_Enter(sender As Object, e As System.EventArgs) Handles B1_L5_LON.Enter

        B1_L5_LON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L5_LON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Stundenlohn")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow to the row 5 count. Down arrow, Enter and Tab lead to the row 4 count.
    ''' </summary>
    Private Sub B1_L5_LON_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L5_LON.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L5_ANZ.Focus()
            Case 40 : 'Pfeil runter
                B1_L4_ANZ.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L4_ANZ.Focus()
            Case 9 'Tabulator
                B1_L4_ANZ.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L5_LON_Leave(sender As Object, e As System.EventArgs) Handles B1_L5_LON.Leave

        ' Normalizes the row 5 wage to two decimals before L_RECHNEN runs.
        B1_L5_LON.Value = iBSDec(B1_L5_LON.Value).ToString("##0.00")
        B1_L5_LON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L5_LON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

#End Region

#Region "Stundenlohn, Arbeiter 4"

    ''' <summary>
    ''' Activates the row 4 count.
    ''' </summary>
    Private Sub B1_L4_ANZ_Enter(sender As Object, e As System.EventArgs) Handles B1_L4_ANZ.Enter

        B1_L4_ANZ.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L4_ANZ.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Anzahl")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow back to the row 5 wage. Down arrow, Enter and Tab forward to the row 4 wage.
    ''' </summary>
    Private Sub B1_L4_ANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L4_ANZ.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L5_LON.Focus()
            Case 40 : 'Pfeil runter
                B1_L4_LON.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L4_LON.Focus()
            Case 9 'Tabulator
                B1_L4_LON.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L4_ANZ_Leave(sender As Object, e As System.EventArgs) Handles B1_L4_ANZ.Leave

        ' Whole-number formatting for the row 4 count, for example 2 stays "2".
        B1_L4_ANZ.Value = iBSInt(B1_L4_ANZ.Value).ToString("##0")
        B1_L4_ANZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L4_ANZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' Activates the row 4 wage field.
    ''' </summary>
    Private Sub B1_L4_LON_Enter(sender As Object, e As System.EventArgs) Handles B1_L4_LON.Enter

        B1_L4_LON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L4_LON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Stundenlohn")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow to the row 4 count. The forward keys go to the row 3 count.
    ''' </summary>
    Private Sub B1_L4_LON_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L4_LON.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L4_ANZ.Focus()
            Case 40 : 'Pfeil runter
                B1_L3_ANZ.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L3_ANZ.Focus()
            Case 9 'Tabulator
                B1_L3_ANZ.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L4_LON_Leave(sender As Object, e As System.EventArgs) Handles B1_L4_LON.Leave

        ' Row 4 wage is written back with two decimals, then recalculated.
        B1_L4_LON.Value = iBSDec(B1_L4_LON.Value).ToString("##0.00")
        B1_L4_LON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L4_LON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

#End Region

#Region "Stundenlohn, Arbeiter 3"

    ''' <summary>
    ''' Activates the row 3 count.
    ''' </summary>
    Private Sub B1_L3_ANZ_Enter(sender As Object, e As System.EventArgs) Handles B1_L3_ANZ.Enter

        B1_L3_ANZ.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L3_ANZ.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Anzahl")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow returns to the row 4 wage. Down arrow, Enter and Tab go to the row 3 wage.
    ''' </summary>
    Private Sub B1_L3_ANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L3_ANZ.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L4_LON.Focus()
            Case 40 : 'Pfeil runter
                B1_L3_LON.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L3_LON.Focus()
            Case 9 'Tabulator
                B1_L3_LON.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L3_ANZ_Leave(sender As Object, e As System.EventArgs) Handles B1_L3_ANZ.Leave

        ' Row 3 count is formatted as a whole number.
        B1_L3_ANZ.Value = iBSInt(B1_L3_ANZ.Value).ToString("##0")
        B1_L3_ANZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L3_ANZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' Activates the row 3 wage field.
    ''' </summary>
    Private Sub B1_L3_LON_Enter(sender As Object, e As System.EventArgs) Handles B1_L3_LON.Enter

        B1_L3_LON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L3_LON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Stundenlohn")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow to the row 3 count. The forward keys move on to the row 2 count.
    ''' </summary>
    Private Sub B1_L3_LON_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L3_LON.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L3_ANZ.Focus()
            Case 40 : 'Pfeil runter
                B1_L2_ANZ.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L2_ANZ.Focus()
            Case 9 'Tabulator
                B1_L2_ANZ.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L3_LON_Leave(sender As Object, e As System.EventArgs) Handles B1_L3_LON.Leave

        ' Two-decimal normalization of the row 3 wage before the recalculation.
        B1_L3_LON.Value = iBSDec(B1_L3_LON.Value).ToString("##0.00")
        B1_L3_LON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L3_LON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

#End Region

#Region "Stundenlohn, Arbeiter 2"

    ''' <summary>
    ''' Activates the row 2 count.
    ''' </summary>
    Private Sub B1_L2_ANZ_Enter(sender As Object, e As System.EventArgs) Handles B1_L2_ANZ.Enter

        B1_L2_ANZ.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L2_ANZ.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Anzahl")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow back to the row 3 wage. The forward keys go to the row 2 wage.
    ''' </summary>
    Private Sub B1_L2_ANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L2_ANZ.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L3_LON.Focus()
            Case 40 : 'Pfeil runter
                B1_L2_LON.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L2_LON.Focus()
            Case 9 'Tabulator
                B1_L2_LON.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L2_ANZ_Leave(sender As Object, e As System.EventArgs) Handles B1_L2_ANZ.Leave

        ' Row 2 count is stored in whole-number form.
        B1_L2_ANZ.Value = iBSInt(B1_L2_ANZ.Value).ToString("##0")
        B1_L2_ANZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L2_ANZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' Activates the row 2 wage field.
    ''' </summary>
    Private Sub B1_L2_LON_Enter(sender As Object, e As System.EventArgs) Handles B1_L2_LON.Enter

        B1_L2_LON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L2_LON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Stundenlohn")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow to the row 2 count. Down arrow, Enter and Tab go to the row 1 count, the last
    ''' worker row.
    ''' </summary>
    Private Sub B1_L2_LON_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L2_LON.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L2_ANZ.Focus()
            Case 40 : 'Pfeil runter
                B1_L1_ANZ.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L1_ANZ.Focus()
            Case 9 'Tabulator
                B1_L1_ANZ.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L2_LON_Leave(sender As Object, e As System.EventArgs) Handles B1_L2_LON.Leave

        ' Row 2 wage is written back with two decimals.
        B1_L2_LON.Value = iBSDec(B1_L2_LON.Value).ToString("##0.00")
        B1_L2_LON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L2_LON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

#End Region

#Region "Stundenlohn, Arbeiter 1"

    ''' <summary>
    ''' Activates the row 1 count, the last count in the wage block.
    ''' </summary>
    Private Sub B1_L1_ANZ_Enter(sender As Object, e As System.EventArgs) Handles B1_L1_ANZ.Enter

        B1_L1_ANZ.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L1_ANZ.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Anzahl")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow returns to the row 2 wage. The forward keys go to the row 1 wage.
    ''' </summary>
    Private Sub B1_L1_ANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L1_ANZ.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L2_LON.Focus()
            Case 40 : 'Pfeil runter
                B1_L1_LON.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B1_L1_LON.Focus()
            Case 9 'Tabulator
                B1_L1_LON.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L1_ANZ_Leave(sender As Object, e As System.EventArgs) Handles B1_L1_ANZ.Leave

        ' Row 1 count is formatted as a whole number, like the other worker counts.
        B1_L1_ANZ.Value = iBSInt(B1_L1_ANZ.Value).ToString("##0")
        B1_L1_ANZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L1_ANZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' Activates the row 1 wage, the last field of the wage block.
    ''' </summary>
    Private Sub B1_L1_LON_Enter(sender As Object, e As System.EventArgs) Handles B1_L1_LON.Enter

        B1_L1_LON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B1_L1_LON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Stundenlohn")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' This is where focus leaves the wage block. Down arrow, Enter and Tab move to B2_BZN in the
    ''' construction-time block, and Up arrow goes back to the row 1 count.
    ''' </summary>
    Private Sub B1_L1_LON_KeyDown(sender As Object, e As KeyEventArgs) Handles B1_L1_LON.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L1_ANZ.Focus()
            Case 40 : 'Pfeil runter
                B2_BZN.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B2_BZN.Focus()
            Case 9 'Tabulator
                B2_BZN.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub
    Private Sub B1_L1_LON_Leave(sender As Object, e As System.EventArgs) Handles B1_L1_LON.Leave

        ' The last wage is normalized and recalculated before focus settles in B2_BZN.
        B1_L1_LON.Value = iBSDec(B1_L1_LON.Value).ToString("##0.00")
        B1_L1_LON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B1_L1_LON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        L_RECHNEN()

    End Sub

#End Region

#Region "Bauzeiten"

    ''' <summary>
    ''' Highlights B2_BZN. Its prompt asks for the construction time after the wage increase,
    ''' counted in weeks.
    ''' </summary>
    Private Sub B2_BZN_Enter(sender As Object, e As System.EventArgs) Handles B2_BZN.Enter

        B2_BZN.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B2_BZN.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Bauzeit nach der Lohnerhöhung in Wochen")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up arrow returns to the row 1 wage, closing the reverse path through the wage block. Down
    ''' arrow, Enter and Tab advance to B2_BZ, and the other listed keys leave focus where it is.
    ''' </summary>
    Private Sub B2_BZN_KeyDown(sender As Object, e As KeyEventArgs) Handles B2_BZN.KeyDown

        Select Case e.KeyValue
            Case 38 : 'Pfeil hoch
                B1_L1_LON.Focus()
            Case 40 : 'Pfeil runter
                B2_BZ.Focus()
            Case 39 : 'Pfeil rechts
                Exit Sub
            Case 37 : 'Pfeil links
                Exit Sub
            Case 34 : 'PageDown
                Exit Sub
            Case 36 : 'Pos1
                Exit Sub
            Case 13 : 'Return Enter
                B2_BZ.Focus()
            Case 9 'Tabulator
                B2_BZ.Focus()
            Case 35 'End
                Exit Sub
        End Select

    End Sub

#End Region

#End Region

End Class
