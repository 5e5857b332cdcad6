' Handles focus colours, status-line hints and keyboard navigation for the fields of a form that
' sets up reading an Excel sheet: row range, worksheet number, the columns that hold each item
' value, an optional running number and a unit-price-only check box. Each text field follows the
' same cycle. Enter paints it in the active colours FARBE_AKT_V/FARBE_AKT_H and shows a hint in
' the status line, and Leave restores the display colours FARBE_ANZ_V/FARBE_ANZ_H and clears the
' status line. KeyDown handlers chain the fields in a fixed order from NEU_ZBIS through the column
' fields to CB_EP and then NEU_OK, with Up walking the chain backwards. In this file the only
' change to a field's value is the four-digit padding of NEU_LFD when it loses focus.
Imports GL

Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Puts the start-row field back into the display colours and blanks the status hint, the same
    ''' steps that end every text field's Leave handler here.
    ''' </summary>
    Private Sub NEU_ZVON_Leave(sender As Object, e As EventArgs) Handles NEU_ZVON.Leave
        With NEU_ZVON
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        ' Refresh forces an immediate repaint, so the colour change and the cleared status line
        ' show before any further work on the UI thread.
        Refresh()
    End Sub

    ''' <summary>
    ''' Entering the end-row field switches it to the active colours and shows a hint that the sheet
    ''' is read up to this row number.
    ''' </summary>
    Private Sub NEU_ZBIS_Enter(sender As Object, e As EventArgs) Handles NEU_ZBIS.Enter
        With NEU_ZBIS
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Bis zu dieser Zeilennummer des Excelsheets wird eingelesen.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up and Down move to the neighbouring fields, and Enter acts like Down. Right, Left,
    ''' PageDown, Home and End have empty cases, and e.Handled is never set, so those keys keep
    ''' their normal behaviour inside the control.
    ''' </summary>
    Private Sub NEU_ZBIS_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_ZBIS.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NEU_ZVON.Focus()
            Case Keys.Down
                NEU_NR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_NR.Focus()
            ' The F16 key clicks the F7 button; every text field's KeyDown handler in this file
            ' repeats this case.
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub NEU_ZBIS_Leave(sender As Object, e As EventArgs) Handles NEU_ZBIS.Leave
        With NEU_ZBIS
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The hint asks for the worksheet's position counted from 1, not its name.
    ''' </summary>
    Private Sub NEU_NR_Enter(sender As Object, e As EventArgs) Handles NEU_NR.Enter
        With NEU_NR
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Nummer (1,2,...) des Arbeitsblattes (Worksheet).")
        Refresh()
    End Sub

    ''' <summary>
    ''' Down and Enter both lead to the first column field NEU_SP1_0, and Up leads back to NEU_ZBIS.
    ''' </summary>
    Private Sub NEU_NR_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_NR.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                NEU_ZBIS.Focus()
            Case Keys.Down
                NEU_SP1_0.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_SP1_0.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub NEU_NR_Leave(sender As Object, e As EventArgs) Handles NEU_NR.Leave
        With NEU_NR
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Per their hints, the column fields take sheet column letters (A, B, ...); this one names the
    ''' column holding the ordinal number.
    ''' </summary>
    Private Sub NEU_SP1_0_Enter(sender As Object, e As EventArgs) Handles NEU_SP1_0.Enter
        With NEU_SP1_0
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Die Ordnungszahl steht in dieser Spalte (A,B,...).")
        Refresh()
    End Sub

    Private Sub NEU_SP1_0_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP1_0.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NEU_NR.Focus()
            Case Keys.Down
                NEU_SP1_1.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_SP1_1.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub NEU_SP1_0_Leave(sender As Object, e As EventArgs) Handles NEU_SP1_0.Leave
        With NEU_SP1_0
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' This hint text is identical, word for word, to the one shown for NEU_SP1_2.
    ''' </summary>
    Private Sub NEU_SP1_1_Enter(sender As Object, e As EventArgs) Handles NEU_SP1_1.Enter
        With NEU_SP1_1
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Diese Ordnungszahl steht in dieser Spalte (A,B,...).")
        Refresh()
    End Sub

    Private Sub NEU_SP1_1_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP1_1.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NEU_SP1_0.Focus()
            Case Keys.Down
                NEU_SP1_2.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_SP1_2.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub


    Private Sub NEU_SP1_1_Leave(sender As Object, e As EventArgs) Handles NEU_SP1_1.Leave
        With NEU_SP1_1
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub NEU_SP1_2_Enter(sender As Object, e As EventArgs) Handles NEU_SP1_2.Enter
        With NEU_SP1_2
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Diese Ordnungszahl steht in dieser Spalte (A,B,...).")
        Refresh()
    End Sub

    ''' <summary>
    ''' Down and Enter leave the ordinal-number columns for NEU_LFD.
    ''' </summary>
    Private Sub NEU_SP1_2_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP1_2.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                NEU_SP1_1.Focus()
            Case Keys.Down
                NEU_LFD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_LFD.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    Private Sub NEU_SP1_2_Leave(sender As Object, e As EventArgs) Handles NEU_SP1_2.Leave
        With NEU_SP1_2
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The hint describes NEU_LFD as an alternative to the ordinal-number column: a made-up start
    ''' number that is counted up. The real ordinal is then expected in the print-ordinal column,
    ''' whose letter goes into NEU_SP7.
    ''' </summary>
    Private Sub NEU_LFD_Enter(sender As Object, e As EventArgs) Handles NEU_LFD.Enter
        With NEU_LFD
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Alternativ zur Spalte 'Ordnungszahl'" + " kann hier eine 'fiktive' Ordnungszahl eingegeben werden, die dann automatisch hochgezählt wird. Die 'richtige' OZ steht dann in der Druck-OZ!")
        Refresh()
    End Sub

    Private Sub NEU_LFD_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_LFD.KeyDown
        'Alternativ zur Spalte "Ordnungszahl" kann hier eine 'fiktive' Ordnungszahl eingegeben werden, die dann automatisch hochgezählt wird. Die 'richtige' OZ steht dann in der Druck-OZ!

        Select Case e.KeyValue

            ' Up from NEU_LFD goes back to NEU_SP1_2, where Down came from. Up from NEU_SP2 goes
            ' back to NEU_LFD, so check these targets when inserting fields between them.
            Case Keys.Up
                NEU_SP1_2.Focus()
            Case Keys.Down
                NEU_SP2.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_SP2.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub NEU_LFD_Leave(sender As Object, e As EventArgs) Handles NEU_LFD.Leave
        ' An empty NEU_LFD is left untouched. Any other text goes through iBSInt and is written
        ' back with ToString("0000"), so a result of 7 becomes 0007 and 12345 stays 12345.
        If NEU_LFD.Value = "" Then
        Else
            ' The padding runs before the colour reset, so the field repaints with the formatted
            ' text in the display colours.
            NEU_LFD.Value = iBSInt(NEU_LFD.Value).ToString("0000")
        End If
        With NEU_LFD
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' From here each column field asks for one item attribute, in focus order NEU_SP2 to NEU_SP8:
    ''' quantity, unit, short text, long text, unit price, print ordinal and position type.
    ''' </summary>
    Private Sub NEU_SP2_Enter(sender As Object, e As EventArgs) Handles NEU_SP2.Enter
        With NEU_SP2
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Die Menge steht in dieser Spalte (A,B,...).")
        Refresh()
    End Sub

    ''' <summary>
    ''' Down and Enter go on to the unit column NEU_SP3.
    ''' </summary>
    Private Sub NEU_SP2_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP2.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NEU_LFD.Focus()
            Case Keys.Down
                NEU_SP3.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_SP3.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub NEU_SP2_Leave(sender As Object, e As EventArgs) Handles NEU_SP2.Leave
        With NEU_SP2
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub NEU_SP3_Enter(sender As Object, e As EventArgs) Handles NEU_SP3.Enter
        With NEU_SP3
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Die Mengeneinheit steht in dieser Spalte (A,B,...).")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to the quantity column, and Down or Enter goes to the short-text column.
    ''' </summary>
    Private Sub NEU_SP3_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP3.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                NEU_SP2.Focus()
            Case Keys.Down
                NEU_SP4.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_SP4.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub NEU_SP3_Leave(sender As Object, e As EventArgs) Handles NEU_SP3.Leave
        With NEU_SP3
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub NEU_SP4_Enter(sender As Object, e As EventArgs) Handles NEU_SP4.Enter
        With NEU_SP4
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Der Kurztext steht in dieser Spalte (A,B,...).")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to the unit column, and Down or Enter goes to the long-text column.
    ''' </summary>
    Private Sub NEU_SP4_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP4.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                NEU_SP3.Focus()
            Case Keys.Down
                NEU_SP5.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_SP5.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub NEU_SP4_Leave(sender As Object, e As EventArgs) Handles NEU_SP4.Leave
        With NEU_SP4
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub NEU_SP5_Enter(sender As Object, e As EventArgs) Handles NEU_SP5.Enter
        With NEU_SP5
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Der Langtext steht in dieser Spalte (A,B,...).")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to the short-text column, and Down or Enter goes to the unit-price column.
    ''' </summary>
    Private Sub NEU_SP5_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP5.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                NEU_SP4.Focus()
            Case Keys.Down
                NEU_SP6.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_SP6.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub NEU_SP5_Leave(sender As Object, e As EventArgs) Handles NEU_SP5.Leave
        With NEU_SP5
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub NEU_SP6_Enter(sender As Object, e As EventArgs) Handles NEU_SP6.Enter
        With NEU_SP6
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Die Einheitspreis steht in dieser Spalte (A,B,...).")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to the long-text column, and Down or Enter goes to the print-ordinal column.
    ''' </summary>
    Private Sub NEU_SP6_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP6.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NEU_SP5.Focus()
            Case Keys.Down
                NEU_SP7.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_SP7.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub NEU_SP6_Leave(sender As Object, e As EventArgs) Handles NEU_SP6.Leave
        With NEU_SP6
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub NEU_SP7_Enter(sender As Object, e As EventArgs) Handles NEU_SP7.Enter
        With NEU_SP7
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Die Druck OZ steht in dieser Spalte (A,B,...).")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to the unit-price column, and Down or Enter goes to the position-type column.
    ''' </summary>
    Private Sub NEU_SP7_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP7.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NEU_SP6.Focus()
            Case Keys.Down
                NEU_SP8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NEU_SP8.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Leaving the print-ordinal column only resets its colours and the status line. Unlike
    ''' NEU_LFD, the entered letter is not checked or reformatted here.
    ''' </summary>
    Private Sub NEU_SP7_Leave(sender As Object, e As EventArgs) Handles NEU_SP7.Leave
        With NEU_SP7
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub NEU_SP8_Enter(sender As Object, e As EventArgs) Handles NEU_SP8.Enter
        With NEU_SP8
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Die Positionsart steht in dieser Spalte (A,B,...).")
        Refresh()
    End Sub

    ''' <summary>
    ''' This is the last column field in the chain: Down and Enter hand focus to the CB_EP check box
    ''' instead of another column field.
    ''' </summary>
    Private Sub NEU_SP8_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_SP8.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                NEU_SP7.Focus()
            Case Keys.Down
                CB_EP.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_EP.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub NEU_SP8_Leave(sender As Object, e As EventArgs) Handles NEU_SP8.Leave
        With NEU_SP8
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The check box changes only its BackColor, not ForeColor, and does not call Refresh. Its hint
    ''' says that when it is checked, only unit prices are read.
    ''' </summary>
    Private Sub CB_EP_Enter(sender As Object, e As EventArgs) Handles CB_EP.Enter
        iBS_SetStatusText("Aktiviert: Es werden nur Einheitspreise eingelesen.")
        CB_EP.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Down and Enter move to NEU_OK. End and F16 have empty cases here, so, unlike in the text
    ''' fields, F16 does not click F7 while the check box has focus.
    ''' </summary>
    Private Sub CB_EP_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EP.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up from CB_EP goes back to NEU_SP8, since Down from NEU_SP8 lands here.
                NEU_SP8.Focus()
            Case Keys.Down
                NEU_OK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                NEU_OK.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_EP_Leave(sender As Object, e As EventArgs) Handles CB_EP.Leave
        iBS_SetStatusText("")
        ' Leave restores a fixed ARGB colour built from literal byte values instead of
        ' FARBE_ANZ_H. Each CType to Byte requires its literal to lie between 0 and 255.
        CB_EP.BackColor = Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

End Class
