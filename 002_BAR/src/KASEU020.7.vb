' Handles keyboard navigation and focus highlighting for the chain of fields that describe an
' Excel import: the start row, the end row, the worksheet number, and the column letters where
' each data item sits. Each field's KeyDown handler moves focus to its neighbour in the fixed
' order NEU_EIN, NEU_ZVON, NEU_ZBIS, NEU_NR, NEU_SP1, NEU_SP2, NEU_SP2L, NEU_SP3 through NEU_SP9,
' and finally NEU_OK. Each Enter handler paints the field with the FARBE_AKT pair and shows a hint
' in the status bar. Each Leave handler restores the FARBE_ANZ pair and clears the hint. Because
' the order is written out in both directions, moving or inserting a field means editing the Up
' target of the field below it and the Down and Enter targets of the field above it.
Imports CYLARIA.ENTW.iBS

Partial Friend Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '******************************************************************************************************
    '
    '   k e y   d o w n
    '
    '******************************************************************************************************
    
    '****************       NEU      *******************

    '*****      Einlesezeilen von bis Nummer SP1 SP2 SP3 SP4 SP5 SP6 SP7 SP8 SP9

    Private Sub NEU_EIN_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_EIN.KeyDown

        ' The handlers match the raw KeyValue against numbers rather than Keys members. Here
        ' Return (13) does the same as Down and moves to NEU_ZVON, so the user can step through
        ' the form with the Return key. Every handler in this file follows that pattern.
        Select Case e.KeyValue
            Case 38 'Up
                ' NEU_EIN is the first field in the chain, so Up focuses NEU_EIN itself and focus
                ' stays where it is.
                NEU_EIN.Focus()
            Case 40 'Down
                NEU_ZVON.Focus()
            Case 39 'Right
            ' Right, Left, page-down (34), 36 and 35 match cases with empty bodies. The Select
            ' therefore does nothing for them, and because e.Handled is never set, the control
            ' still handles those keys itself.
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_ZVON.Focus()
            ' Key value 127 clicks F7 in every field's handler, so that key has the same effect
            ' wherever focus sits in the chain.
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    ''' <summary>
    ''' Leave is the counterpart of an Enter handler: it puts back the display colour pair
    ''' (FARBE_ANZ_V foreground, FARBE_ANZ_H background) and empties the status-bar hint.
    ''' </summary>
    Private Sub NEU_EIN_Leave(sender As Object, e As EventArgs) Handles NEU_EIN.Leave

        NEU_EIN.Appearance.ForeColor = FARBE_ANZ_V
        NEU_EIN.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        ' Refresh repaints the form and its child controls at once, so the colour change and the
        ' cleared status text show up immediately rather than at the next paint cycle.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' The Enter handler marks the field as active with the FARBE_AKT_V and FARBE_AKT_H pair and
    ''' tells the user that reading starts from this row of the sheet.
    ''' </summary>
    Private Sub NEU_ZVON_Enter(sender As Object, e As EventArgs) Handles NEU_ZVON.Enter

        NEU_ZVON.Appearance.ForeColor = FARBE_AKT_V
        NEU_ZVON.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Ab dieser Zeilennummer des Excelsheets wird eingelesen.")

        Me.Refresh()

    End Sub

    Private Sub NEU_ZVON_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_ZVON.KeyDown

        ' NEU_ZVON sits between NEU_EIN and NEU_ZBIS, so Up returns to NEU_EIN while Down and
        ' Return both go on to NEU_ZBIS.
        Select Case e.KeyValue
            Case 38 'Up
                NEU_EIN.Focus()
            Case 40 'Down
                NEU_ZBIS.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_ZBIS.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    ''' <summary>
    ''' Undoes what NEU_ZVON_Enter set, so only the focused field ever carries the active colours.
    ''' </summary>
    Private Sub NEU_ZVON_Leave(sender As Object, e As EventArgs) Handles NEU_ZVON.Leave

        NEU_ZVON.Appearance.ForeColor = FARBE_ANZ_V
        NEU_ZVON.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' NEU_ZBIS takes the last sheet row to read and pairs with NEU_ZVON. The hint only describes
    ''' the field; no check of one value against the other happens here.
    ''' </summary>
    Private Sub NEU_ZBIS_Enter(sender As Object, e As EventArgs) Handles NEU_ZBIS.Enter

        NEU_ZBIS.Appearance.ForeColor = FARBE_AKT_V
        NEU_ZBIS.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Bis zu dieser Zeilennummer des Excelsheets wird eingelesen.")

        Me.Refresh()

    End Sub

    Private Sub NEU_ZBIS_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_ZBIS.KeyDown

        ' From the end row, Down and Return lead to the worksheet number field NEU_NR, and Up goes
        ' back to the start row.
        Select Case e.KeyValue
            Case 38 'Up
                NEU_ZVON.Focus()
            Case 40 'Down
                NEU_NR.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_NR.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_ZBIS_Leave(sender As Object, e As EventArgs) Handles NEU_ZBIS.Leave

        NEU_ZBIS.Appearance.ForeColor = FARBE_ANZ_V
        NEU_ZBIS.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' According to its hint, the worksheet number counts from 1 (1, 2, …) rather than being a
    ''' sheet name.
    ''' </summary>
    Private Sub NEU_NR_Enter(sender As Object, e As EventArgs) Handles NEU_NR.Enter

        NEU_NR.Appearance.ForeColor = FARBE_AKT_V
        NEU_NR.Appearance.BackColor = FARBE_AKT_H


        iBS_SetStatusText("Nummer (1,2,...) des Arbeitsblattes (Worksheet).")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' NEU_NR is the last of the row and sheet settings; Down and Return move on to the first
    ''' column field, NEU_SP1.
    ''' </summary>
    Private Sub NEU_NR_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_NR.KeyDown

        Select Case e.KeyValue
            Case 38 'Up
                NEU_ZBIS.Focus()
            Case 40 'Down
                NEU_SP1.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_SP1.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_NR_Leave(sender As Object, e As EventArgs) Handles NEU_NR.Leave

        NEU_NR.Appearance.ForeColor = FARBE_ANZ_V
        NEU_NR.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' From NEU_SP1 onward, each field takes a column letter (A, B, …), and its hint names the data
    ''' item read from that column. NEU_SP1 holds the material number column.
    ''' </summary>
    Private Sub NEU_SP1_Enter(sender As Object, e As EventArgs) Handles NEU_SP1.Enter

        NEU_SP1.Appearance.ForeColor = FARBE_AKT_V
        NEU_SP1.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Die Materialnummer steht in dieser Spalte (A,B,...).")
        Me.Refresh()

    End Sub

    Private Sub NEU_SP1_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP1.KeyDown

        ' Up returns from the column fields to the worksheet number, so the two groups are joined
        ' in both directions.
        Select Case e.KeyValue
            Case 38 'Up
                NEU_NR.Focus()
            Case 40 'Down
                NEU_SP2.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_SP2.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_SP1_Leave(sender As Object, e As EventArgs) Handles NEU_SP1.Leave

        NEU_SP1.Appearance.ForeColor = FARBE_ANZ_V
        NEU_SP1.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    Private Sub NEU_SP2_Enter(sender As Object, e As EventArgs) Handles NEU_SP2.Enter

        NEU_SP2.Appearance.ForeColor = FARBE_AKT_V
        NEU_SP2.Appearance.BackColor = FARBE_AKT_H

        ' NEU_SP2 takes the column for the short text.
        iBS_SetStatusText("Der Kurztext steht in dieser Spalte (A,B,...).")
        Me.Refresh()

    End Sub

    Private Sub NEU_SP2_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP2.KeyDown

        ' NEU_SP2 goes to NEU_SP2L rather than NEU_SP3. The long-text field sits between them, and
        ' NEU_SP3's Up goes back to NEU_SP2L, so both directions agree.
        Select Case e.KeyValue
            Case 38 'Up
                NEU_SP1.Focus()
            Case 40 'Down
                NEU_SP2L.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_SP2L.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_SP2_Leave(sender As Object, e As EventArgs) Handles NEU_SP2.Leave

        NEU_SP2.Appearance.ForeColor = FARBE_ANZ_V
        NEU_SP2.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    Private Sub NEU_SP2L_Enter(sender As Object, e As EventArgs) Handles NEU_SP2L.Enter

        NEU_SP2L.Appearance.ForeColor = FARBE_AKT_V
        NEU_SP2L.Appearance.BackColor = FARBE_AKT_H

        ' NEU_SP2L takes the long-text column, which is a separate setting from the short-text
        ' column in NEU_SP2.
        iBS_SetStatusText("Der Langtext steht in dieser Spalte (A,B,...).")
        Me.Refresh()

    End Sub

    Private Sub NEU_SP2L_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP2L.KeyDown

        ' Up returns to NEU_SP2 and Down goes to NEU_SP3, which completes the detour through the
        ' long-text field.
        Select Case e.KeyValue
            Case 38 'Up
                NEU_SP2.Focus()
            Case 40 'Down
                NEU_SP3.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_SP3.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_SP2L_Leave(sender As Object, e As EventArgs) Handles NEU_SP2L.Leave

        NEU_SP2L.Appearance.ForeColor = FARBE_ANZ_V
        NEU_SP2L.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    Private Sub NEU_SP3_Enter(sender As Object, e As EventArgs) Handles NEU_SP3.Enter

        NEU_SP3.Appearance.ForeColor = FARBE_AKT_V
        NEU_SP3.Appearance.BackColor = FARBE_AKT_H

        ' NEU_SP3 takes the column for the unit of measure.
        iBS_SetStatusText("Die Mengeneinheit steht in dieser Spalte (A,B,...).")
        Me.Refresh()

    End Sub

    Private Sub NEU_SP3_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP3.KeyDown

        ' Up must name NEU_SP2L rather than NEU_SP2. Otherwise moving up from the unit field would
        ' skip the long-text field.
        Select Case e.KeyValue
            Case 38 'Up
                NEU_SP2L.Focus()
            Case 40 'Down
                NEU_SP4.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_SP4.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_SP3_Leave(sender As Object, e As EventArgs) Handles NEU_SP3.Leave

        NEU_SP3.Appearance.ForeColor = FARBE_ANZ_V
        NEU_SP3.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    Private Sub NEU_SP4_Enter(sender As Object, e As EventArgs) Handles NEU_SP4.Enter

        NEU_SP4.Appearance.ForeColor = FARBE_AKT_V
        NEU_SP4.Appearance.BackColor = FARBE_AKT_H

        ' NEU_SP4 takes the price column.
        iBS_SetStatusText("Der Preis steht in dieser Spalte (A,B,...).")
        Me.Refresh()

    End Sub

    Private Sub NEU_SP4_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP4.KeyDown

        Select Case e.KeyValue
            Case 38 'Up
                NEU_SP3.Focus()
            Case 40 'Down
                NEU_SP5.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_SP5.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_SP4_Leave(sender As Object, e As EventArgs) Handles NEU_SP4.Leave

        NEU_SP4.Appearance.ForeColor = FARBE_ANZ_V
        NEU_SP4.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    Private Sub NEU_SP5_Enter(sender As Object, e As EventArgs) Handles NEU_SP5.Enter

        NEU_SP5.Appearance.ForeColor = FARBE_AKT_V
        NEU_SP5.Appearance.BackColor = FARBE_AKT_H

        ' NEU_SP5 takes the goods group column.
        iBS_SetStatusText("Die Warengruppe steht in dieser Spalte (A,B,...).")
        Me.Refresh()

    End Sub

    Private Sub NEU_SP5_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP5.KeyDown

        Select Case e.KeyValue
            Case 38 'Up
                NEU_SP4.Focus()
            Case 40 'Down
                NEU_SP6.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_SP6.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_SP5_Leave(sender As Object, e As EventArgs) Handles NEU_SP5.Leave

        NEU_SP5.Appearance.ForeColor = FARBE_ANZ_V
        NEU_SP5.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    Private Sub NEU_SP6_Enter(sender As Object, e As EventArgs) Handles NEU_SP6.Enter

        NEU_SP6.Appearance.ForeColor = FARBE_AKT_V
        NEU_SP6.Appearance.BackColor = FARBE_AKT_H

        ' NEU_SP6 takes the cost type column.
        iBS_SetStatusText("Die Kostenart steht in dieser Spalte (A,B,...).")
        Me.Refresh()

    End Sub

    Private Sub NEU_SP6_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP6.KeyDown

        Select Case e.KeyValue
            Case 38 'Up
                NEU_SP5.Focus()
            Case 40 'Down
                NEU_SP7.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_SP7.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_SP6_Leave(sender As Object, e As EventArgs) Handles NEU_SP6.Leave

        NEU_SP6.Appearance.ForeColor = FARBE_ANZ_V
        NEU_SP6.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    Private Sub NEU_SP7_Enter(sender As Object, e As EventArgs) Handles NEU_SP7.Enter

        NEU_SP7.Appearance.ForeColor = FARBE_AKT_V
        NEU_SP7.Appearance.BackColor = FARBE_AKT_H

        ' NEU_SP7 takes the expense account column, and NEU_SP8 after it takes the revenue account
        ' column.
        iBS_SetStatusText("Das Sachkonto steht in dieser Spalte (A,B,...).")
        Me.Refresh()

    End Sub

    Private Sub NEU_SP7_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP7.KeyDown

        Select Case e.KeyValue
            Case 38 'Up
                NEU_SP6.Focus()
            Case 40 'Down
                NEU_SP8.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_SP8.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_SP7_Leave(sender As Object, e As EventArgs) Handles NEU_SP7.Leave

        NEU_SP7.Appearance.ForeColor = FARBE_ANZ_V
        NEU_SP7.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    Private Sub NEU_SP8_Enter(sender As Object, e As EventArgs) Handles NEU_SP8.Enter

        NEU_SP8.Appearance.ForeColor = FARBE_AKT_V
        NEU_SP8.Appearance.BackColor = FARBE_AKT_H

        ' The revenue account column in NEU_SP8 comes right after the expense account column in
        ' NEU_SP7 in the focus order.
        iBS_SetStatusText("Das Erlöskonto steht in dieser Spalte (A,B,...).")
        Me.Refresh()

    End Sub

    Private Sub NEU_SP8_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP8.KeyDown

        Select Case e.KeyValue
            Case 38 'Up
                NEU_SP7.Focus()
            Case 40 'Down
                NEU_SP9.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_SP9.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    Private Sub NEU_SP8_Leave(sender As Object, e As EventArgs) Handles NEU_SP8.Leave

        NEU_SP8.Appearance.ForeColor = FARBE_ANZ_V
        NEU_SP8.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    Private Sub NEU_SP9_Enter(sender As Object, e As EventArgs) Handles NEU_SP9.Enter

        NEU_SP9.Appearance.ForeColor = FARBE_AKT_V
        NEU_SP9.Appearance.BackColor = FARBE_AKT_H

        ' NEU_SP9 takes the cost centre column and is the last field in the chain.
        iBS_SetStatusText("Die Kostenstelle steht in dieser Spalte (A,B,...).")
        Me.Refresh()

    End Sub

    Private Sub NEU_SP9_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP9.KeyDown

        ' From the last column field, Down and Return leave the input chain for NEU_OK, and Up
        ' goes back to NEU_SP8.
        Select Case e.KeyValue
            Case 38 'Up
                NEU_SP8.Focus()
            Case 40 'Down
                NEU_OK.Focus()
            Case 39 'Right
            Case 37 'Left
            Case 34 'Bildunten
            Case 36
            Case 13
                NEU_OK.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select

    End Sub

    ''' <summary>
    ''' This Leave also runs when focus moves on to NEU_OK, so the last field loses its active
    ''' colours and its hint when the user reaches the button.
    ''' </summary>
    Private Sub NEU_SP9_Leave(sender As Object, e As EventArgs) Handles NEU_SP9.Leave

        NEU_SP9.Appearance.ForeColor = FARBE_ANZ_V
        NEU_SP9.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    '******************************************************************************************************
    '
    '   c l i c k s
    '
    '******************************************************************************************************

    '**************        MATERIAL

    '****   Neu

    Private Sub NEU_AB_Click(sender As Object, e As EventArgs) Handles NEU_AB.Click

        ' A click on NEU_AB is forwarded to NEU_DIREKT, so both controls run whatever NEU_DIREKT's
        ' click handler does, and that logic lives in one place.
        NEU_DIREKT.PerformClick()

    End Sub

End Class
