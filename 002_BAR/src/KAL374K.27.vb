' Handles keyboard, focus and hover for a form's three position-type entry fields, a checkbox, a
' file picker and two buttons. Each field highlights itself on entry, shows a hint and, if it
' already holds a value, selects the matching row in the PAANZ grid. On leave it restores display
' colours, looks the value up through L_LESE_PA, then either clears and refocuses the field when
' DollarStatus comes back negative or selects the matching grid row. Up, Down and Enter move focus
' along EPA2, EPA3, EPA4, EPA5, CB_UKA and F8, while F7 and F8 share one lazily built hover font.
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraMessageBox
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc

Imports System.Windows.Forms
Imports GL

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub EPA3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPA3.Enter

        ' Switches to the active colour pair, which EPA3_Leave swaps back to the display pair.
        EPA3.Appearance.ForeColor = FARBE_AKT_V
        EPA3.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Positionsart Entfällt.")
        ' Repaints at once so the highlight and hint show before the grid search runs.
        Me.Refresh()

        If Not iBSStr(EPA3.Value) = "" Then
            'Positionsart anzeigen #################################
            Dim dlg2 As UltraWinGrid.RowEnumerator = PAANZ.Rows.GetEnumerator
            ' Stops at the first matching row, so with duplicates the earliest row in grid order
            ' wins.
            Do While dlg2.MoveNext = True
                Dim oRow As UltraWinGrid.UltraGridRow = CType(dlg2.Current, UltraWinGrid.UltraGridRow)
                ' A row matches when its PNR equals the field's integer form or its KUR equals the
                ' field text trimmed; "12" selects the row with PNR 12, and " X " selects KUR "X".
                ' Only the field side is trimmed, and Or evaluates both comparisons.
                If iBSInt(oRow.Cells("PNR").Value) = iBSInt(EPA3.Value) Or iBSStr(oRow.Cells("KUR").Value) = CStr(iBSStr(EPA3.Value)).Trim = True Then
                    oRow.Activated = True
                    oRow.Selected = True
                    Exit Do
                End If
            Loop
        End If


    End Sub


    Private Sub EPA3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EPA3.KeyDown

        ' Up goes back to EPA2, Down and Enter go on to EPA4, and key value 127 clicks F7. The
        ' Right, Left, PageDown, Home and End cases take no action of their own.
        Select Case e.KeyValue
            Case CInt(Keys.Up)
                EPA2.Focus()
            Case CInt(Keys.Down)
                EPA4.Focus()
            Case CInt(Keys.Right)

            Case CInt(Keys.Left)

            Case CInt(Keys.PageDown)

            Case CInt(Keys.Home)

            Case (Keys.Enter)
                EPA4.Focus()
            Case 127
                F7.PerformClick()
            Case (Keys.End)


        End Select

    End Sub

    Private Sub EPA3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPA3.Leave

        EPA3.Appearance.ForeColor = FARBE_ANZ_V
        EPA3.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Try
            ' Leaves early when the field holds no value, so no lookup runs. If comparing the
            ' value throws, the field is reset to an empty string instead.
            If EPA3.Value = Nothing Then Exit Sub
        Catch ex As Exception
            EPA3.Value = ""
            Exit Sub
        End Try


        ' Passes the same value both as an integer and as text, matching the grid search that
        ' accepts either a number or a code.
        L_LESE_PA(iBSInt(EPA3.Value), CStr(EPA3.Value), "E")


        ' Reads DollarStatus straight after L_LESE_PA, so this relies on that call leaving its
        ' outcome there. A negative result empties the field and pulls focus back, which fires
        ' EPA3_Enter again.
        If DollarStatus < 0 Then
            EPA3.Value = Nothing
            EPA3.Focus()
            Exit Sub
        End If

        ' Runs only after a successful lookup, selecting the first row whose PNR or KUR matches
        ' the value that was accepted.
        Dim dlg2 As UltraWinGrid.RowEnumerator = PAANZ.Rows.GetEnumerator
        Do While dlg2.MoveNext = True
            Dim oRow As UltraWinGrid.UltraGridRow = CType(dlg2.Current, UltraWinGrid.UltraGridRow)
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(EPA3.Value) Or iBSStr(oRow.Cells("KUR").Value) = CStr(iBSStr(EPA3.Value)).Trim = True Then
                oRow.Activated = True
                oRow.Selected = True
                Exit Do
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Same entry behaviour as EPA3_Enter, applied to EPA4.
    ''' </summary>
    Private Sub EPA4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPA4.Enter

        EPA4.Appearance.ForeColor = FARBE_AKT_V
        EPA4.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Positionsart Entfällt.")
        Me.Refresh()

        If Not iBSStr(EPA4.Value) = "" Then
            'Positionsart anzeigen #################################
            Dim dlg2 As UltraWinGrid.RowEnumerator = PAANZ.Rows.GetEnumerator
            Do While dlg2.MoveNext = True
                Dim oRow As UltraWinGrid.UltraGridRow = CType(dlg2.Current, UltraWinGrid.UltraGridRow)
                If iBSInt(oRow.Cells("PNR").Value) = iBSInt(EPA4.Value) Or iBSStr(oRow.Cells("KUR").Value) = CStr(iBSStr(EPA4.Value)).Trim = True Then
                    oRow.Activated = True
                    oRow.Selected = True
                    Exit Do
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to EPA3, Down and Enter go on to EPA5, and key value 127 clicks F7.
    ''' </summary>
    Private Sub EPA4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EPA4.KeyDown
        Select Case e.KeyValue
            Case CInt(Keys.Up)
                EPA3.Focus()
            Case CInt(Keys.Down)
                EPA5.Focus()
            Case CInt(Keys.Right)

            Case CInt(Keys.Left)

            Case CInt(Keys.PageDown)

            Case CInt(Keys.Home)

            Case (Keys.Enter)
                EPA5.Focus()
            Case 127
                F7.PerformClick()
            Case (Keys.End)


        End Select

    End Sub

    ''' <summary>
    ''' Same leave sequence as EPA3_Leave: restore colours, look up, then refocus on a negative
    ''' DollarStatus or select the grid row.
    ''' </summary>
    Private Sub EPA4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPA4.Leave

        EPA4.Appearance.ForeColor = FARBE_ANZ_V
        EPA4.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Try
            If EPA4.Value = Nothing Then Exit Sub
        Catch ex As Exception
            EPA4.Value = ""
            Exit Sub
        End Try


        L_LESE_PA(iBSInt(EPA4.Value), CStr(EPA4.Value), "E")

        If DollarStatus < 0 Then
            EPA4.Value = Nothing
            EPA4.Focus()
            Exit Sub
        End If

        Dim dlg2 As UltraWinGrid.RowEnumerator = PAANZ.Rows.GetEnumerator
        Do While dlg2.MoveNext = True
            Dim oRow As UltraWinGrid.UltraGridRow = CType(dlg2.Current, UltraWinGrid.UltraGridRow)
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(EPA4.Value) Or iBSStr(oRow.Cells("KUR").Value) = CStr(iBSStr(EPA4.Value)).Trim = True Then
                oRow.Activated = True
                oRow.Selected = True
                Exit Do
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Same entry behaviour as EPA3_Enter, applied to EPA5, the last of the three fields.
    ''' </summary>
    Private Sub EPA5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPA5.Enter

        EPA5.Appearance.ForeColor = FARBE_AKT_V
        EPA5.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Positionsart Entfällt.")
        Me.Refresh()

        If Not iBSStr(EPA5.Value) = "" Then
            'Positionsart anzeigen #################################
            Dim dlg2 As UltraWinGrid.RowEnumerator = PAANZ.Rows.GetEnumerator
            Do While dlg2.MoveNext = True
                Dim oRow As UltraWinGrid.UltraGridRow = CType(dlg2.Current, UltraWinGrid.UltraGridRow)
                If iBSInt(oRow.Cells("PNR").Value) = iBSInt(EPA5.Value) Or iBSStr(oRow.Cells("KUR").Value) = CStr(iBSStr(EPA5.Value)).Trim = True Then
                    oRow.Activated = True
                    oRow.Selected = True
                    Exit Do
                End If
            Loop
        End If

    End Sub


    Private Sub EPA5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EPA5.KeyDown
        ' Down and Enter leave the field chain for CB_UKA, Up returns to EPA4, and 127 clicks F7.
        Select Case e.KeyValue
            Case CInt(Keys.Up)
                EPA4.Focus()
            Case CInt(Keys.Down)
                CB_UKA.Focus()
            Case CInt(Keys.Right)

            Case CInt(Keys.Left)

            Case CInt(Keys.PageDown)

            Case CInt(Keys.Home)

            Case (Keys.Enter)
                CB_UKA.Focus()
            Case 127
                F7.PerformClick()
            Case (Keys.End)


        End Select
    End Sub

    ''' <summary>
    ''' Same leave sequence as EPA3_Leave, applied to EPA5.
    ''' </summary>
    Private Sub EPA5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EPA5.Leave
        EPA5.Appearance.ForeColor = FARBE_ANZ_V
        EPA5.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Try
            If EPA5.Value = Nothing Then Exit Sub
        Catch ex As Exception
            EPA5.Value = ""
            Exit Sub
        End Try


        L_LESE_PA(iBSInt(EPA5.Value), CStr(EPA5.Value), "E")

        If DollarStatus < 0 Then
            EPA5.Value = Nothing
            EPA5.Focus()
            Exit Sub
        End If

        Dim dlg2 As UltraWinGrid.RowEnumerator = PAANZ.Rows.GetEnumerator
        Do While dlg2.MoveNext = True
            Dim oRow As UltraWinGrid.UltraGridRow = CType(dlg2.Current, UltraWinGrid.UltraGridRow)
            If iBSInt(oRow.Cells("PNR").Value) = iBSInt(EPA5.Value) Or iBSStr(oRow.Cells("KUR").Value) = CStr(iBSStr(EPA5.Value)).Trim = True Then
                oRow.Activated = True
                oRow.Selected = True
                Exit Do
            End If
        Loop
    End Sub

    Private Sub CB_UKA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_UKA.Enter
        iBS_SetStatusText("Aktiviert: Die Unterkostenarten werden zu den Hauptkostenarten verdichtet.")   'Text vorgeben!
        ' Only the back colour changes here, unlike the text fields, which also set a fore colour.
        CB_UKA.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_UKA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_UKA.KeyDown
        ' Down and Enter go on to F8 and Up returns to EPA5. Key value 127 does nothing here,
        ' unlike in the EPA fields.
        Select Case e.KeyValue
            Case CInt(Keys.Up)
                EPA5.Focus()
            Case CInt(Keys.Down)
                F8.Focus()
            Case CInt(Keys.Right)

            Case CInt(Keys.Left)

            Case CInt(Keys.PageDown)

            Case CInt(Keys.Home)

            Case (Keys.End)

            Case (Keys.Enter)
                F8.Focus()
            Case 127



        End Select
    End Sub

    Private Sub CB_UKA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_UKA.Leave
        iBS_SetStatusText("")       'Text löschen!
        ' Resets to an opaque light grey with red, green and blue all at 240, rather than a colour
        ' pair like the text fields use.
        CB_UKA.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub B_BAUHERR1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_DNAME.Click
        ' An empty filter lists every file type. The dialog opens on the name already in DNAME.
        OFD.Filter = ""
        OFD.FileName = CStr(DNAME.Value)
        ' RestoreDirectory puts the process's current directory back after the dialog closes, and
        ' CheckFileExists accepts only existing files.
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        ' DNAME is written only on OK, so cancelling keeps the previous name.
        If OFD.ShowDialog() = DialogResult.OK Then DNAME.Value = OFD.FileName
    End Sub

    ''' <summary>
    ''' Shared by F7 and F8, built on the first hover of either button and reused afterwards, so
    ''' each hover does not create a new Font.
    ''' </summary>
    Private FTAfHover As Font

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = FTAfHover
        ' Taking focus on hover makes the focused entry field fire its Leave handler, which runs
        ' the L_LESE_PA lookup before any click.
        F7.Focus()
    End Sub


    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        ' Restores the normal colour and font but leaves focus on the button.
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Font = FTAfHover
        ' As with F7, hovering moves focus to F8, so the focused field runs its Leave handler.
        F8.Focus()
    End Sub


    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        ' Mirrors F7_MouseLeave: restores FTAbi and FTAf0 and leaves focus on F8.
        F8.Font = FTAf0
    End Sub

End Class
