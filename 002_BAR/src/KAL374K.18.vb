' Keeps the cost-type entry fields KA31 to KA35 and KA41 in step with the grid KAANZ, matching
' each field's value against the grid's NUMMER column. The Enter handlers switch a field to the
' active colours, put a hint in the status bar and select the grid row that matches a code already
' in the field. The Leave handlers restore the display colours and check the value against the
' grid. An unknown code is reported through the shared ASKText/ASK dialog, then the field is
' cleared and focus is sent back to it. Up, Down and Enter move focus along the chain KA31, KA32,
' KA33, KA34, KA35, KA41, KA42, and F16 is passed on to the F7 button.
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports BAR.BAR_Global
Imports BAR.BAR_Subs

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Checks the code in KA31 against the grid when focus leaves the field, so the user cannot
    ''' move on with a code the grid does not contain.
    ''' </summary>
    Private Sub KA31_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA31.Leave

        'Vordergrundfarbe und Hintergrundfarbe auf anzeigen setzen
        KA31.Appearance.ForeColor = FARBE_ANZ_V
        KA31.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        ' Forces an immediate repaint so the colour change and the cleared status text show before
        ' any modal message below appears.
        Refresh()

        ' An empty field counts as no input and ends the check without a message. If the
        ' comparison itself throws, the field is reset to an empty string and the check ends as
        ' well.
        Try
            'Kostenart Null 
            If KA31.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA31.Value = ""
            Exit Sub
        End Try

        ' Only the cell side is trimmed. A cell holding " 4711 " matches an entered "4711", but an
        ' entered "4711 " with a trailing blank matches nothing. If NUMMER occurs more than once,
        ' the first matching row wins.
        For Each UG1Zeile As UltraGridRow In KAANZ.Rows
            If GL.iBSStr(UG1Zeile.Cells("NUMMER").Value).Trim = KA31.Value Then
                ' Marks the found row as active and selected so the grid shows which entry the
                ' code belongs to, then leaves without any message.
                UG1Zeile.Activated = True
                UG1Zeile.Selected = True
                Exit Sub
            End If
        Next

        ' ASKText is shared and built item by item, so it is emptied first to keep entries from an
        ' earlier dialog out of this one.
        ASKText = ""
        ' Only T0 carries text, and it quotes the rejected value. T1 to T5 are explicitly set
        ' blank.
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA31.Value & "' ist nicht vorhanden!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        ' B0 is the only button slot given a caption. B1 to B5 are set blank.
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "F")

        ' DollarStatus is set to zero right before ASK is called, in the same way as in every
        ' dialog in this file.
        DollarStatus = 0
        ASK()
        ' The field is cleared before focus returns. A second Leave without new input then hits
        ' the empty-value check and exits quietly, so the message is not repeated for the same
        ' entry.
        KA31.Value = Nothing
        KA31.Focus()

    End Sub

    ''' <summary>
    ''' When KA32 already holds a code on entry, the matching grid row is preselected so the list
    ''' follows the field. An empty field leaves the grid selection unchanged.
    ''' </summary>
    Private Sub KA32_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA32.Enter

        'Vordergrundfarbe und Hintergrundfarbe auf aktiv setzen
        KA32.Appearance.ForeColor = FARBE_AKT_V
        KA32.Appearance.BackColor = FARBE_AKT_H

        ' KA32 to KA35 all show the column 3 hint, while KA41 shows column 4.
        iBS_SetStatusText("Kostenart der Spalte 3..")

        Refresh()

        ' If no row matches, nothing happens here. The error message only comes from the Leave
        ' handler.
        If GL.iBSStr(KA32.Value) <> "" Then
            For Each UG1Zeile As UltraGridRow In KAANZ.Rows
                If GL.iBSStr(UG1Zeile.Cells("NUMMER").Value).Trim = KA32.Value Then
                    UG1Zeile.Activated = True
                    UG1Zeile.Selected = True
                    Exit Sub
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' In KA32, Up goes back to KA31, and both Down and Enter advance to KA33.
    ''' </summary>
    Private Sub KA32_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA32.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA31.Focus()

            Case Keys.Down
                KA33.Focus()

            ' The cases for Right, Left, PageDown, Home and End are empty. Since e.Handled is
            ' never set, these keys are left to the control's own handling.
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                KA33.Focus()

            ' F16 clicks the F7 button, so the key runs the same Click code as the button.
            Case Keys.F16
                '-------Tastendruck soll AUS F7 Buchen kommen!----------
                F7.PerformClick()
                '-------------------------------------------------------

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Applies the KA31 leave check to KA32. A failed lookup clears KA32 and returns focus to it.
    ''' </summary>
    Private Sub KA32_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA32.Leave

        'Vordergrundfarbe und Hintergrundfarbe auf anzeigen setzen
        KA32.Appearance.ForeColor = FARBE_ANZ_V
        KA32.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Refresh()

        ' Empty input ends the check here, and a comparison that throws resets the field to an
        ' empty string.
        Try
            'Kostenart Null
            If KA32.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA32.Value = ""
            Exit Sub
        End Try

        For Each UG1Zeile As UltraGridRow In KAANZ.Rows
            If GL.iBSStr(UG1Zeile.Cells("NUMMER").Value).Trim = KA32.Value Then
                UG1Zeile.Activated = True
                UG1Zeile.Selected = True
                Exit Sub
            End If
        Next

        ASKText = ""
        ' The message quotes KA32's untrimmed value exactly as it was compared.
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA32.Value & "' ist nicht vorhanden!")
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
        KA32.Value = Nothing
        ' Focus stays in KA32 until it holds a known code or is left empty.
        KA32.Focus()
    End Sub

    ''' <summary>
    ''' Same entry behaviour for KA33: active colours, column 3 hint, and preselection of the
    ''' matching row if there is one.
    ''' </summary>
    Private Sub KA33_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA33.Enter

        'Vordergrundfarbe und Hintergrundfarbe auf aktiv setzen
        KA33.Appearance.ForeColor = FARBE_AKT_V
        KA33.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kostenart der Spalte 3..")

        Refresh()

        If GL.iBSStr(KA33.Value) <> "" Then
            For Each UG1Zeile As UltraGridRow In KAANZ.Rows
                If GL.iBSStr(UG1Zeile.Cells("NUMMER").Value).Trim = KA33.Value Then
                    UG1Zeile.Activated = True
                    UG1Zeile.Selected = True
                    Exit Sub
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' KA33 sits between KA32 (Up) and KA34 (Down or Enter).
    ''' </summary>
    Private Sub KA33_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA33.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA32.Focus()

            Case Keys.Down
                KA34.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                KA34.Focus()

            Case Keys.F16
                '-------Tastendruck soll AUS F7 Buchen kommen!----------
                F7.PerformClick()
                '-------------------------------------------------------

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Leave check for KA33. An unknown code is reported, cleared and refocused, exactly as for
    ''' KA31 and KA32.
    ''' </summary>
    Private Sub KA33_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA33.Leave

        'Vordergrundfarbe und Hintergrundfarbe auf anzeigen setzen
        KA33.Appearance.ForeColor = FARBE_ANZ_V
        KA33.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Refresh()

        Try
            'Kostenart Null
            If KA33.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA33.Value = ""
            Exit Sub
        End Try

        For Each UG1Zeile As UltraGridRow In KAANZ.Rows
            If GL.iBSStr(UG1Zeile.Cells("NUMMER").Value).Trim = KA33.Value Then
                UG1Zeile.Activated = True
                UG1Zeile.Selected = True
                Exit Sub
            End If
        Next

        ASKText = ""
        ' Only this text line carries content, naming KA33's rejected value.
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA33.Value & "' ist nicht vorhanden!")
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
        ' Clearing before refocusing lets the next Leave pass the empty-value check without a
        ' second dialog.
        KA33.Value = Nothing
        KA33.Focus()
    End Sub

    ''' <summary>
    ''' Entry handling for KA34. An existing code preselects its row, and an empty field skips the
    ''' grid search.
    ''' </summary>
    Private Sub KA34_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA34.Enter

        'Vordergrundfarbe und Hintergrundfarbe auf aktiv setzen
        KA34.Appearance.ForeColor = FARBE_AKT_V
        KA34.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kostenart der Spalte 3..")

        Refresh()

        If GL.iBSStr(KA34.Value) <> "" Then
            For Each UG1Zeile As UltraGridRow In KAANZ.Rows
                If GL.iBSStr(UG1Zeile.Cells("NUMMER").Value).Trim = KA34.Value Then
                    UG1Zeile.Activated = True
                    UG1Zeile.Selected = True
                    Exit Sub
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' KA34 sits between KA33 (Up) and KA35 (Down or Enter).
    ''' </summary>
    Private Sub KA34_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA34.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA33.Focus()

            Case Keys.Down
                KA35.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                KA35.Focus()

            Case Keys.F16
                '-------Tastendruck soll AUS F7 Buchen kommen!----------
                F7.PerformClick()
                '-------------------------------------------------------

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Leave check for KA34, with the same trimming rule: only the grid cell is trimmed before
    ''' comparison.
    ''' </summary>
    Private Sub KA34_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA34.Leave

        'Vordergrundfarbe und Hintergrundfarbe auf anzeigen setzen
        KA34.Appearance.ForeColor = FARBE_ANZ_V
        KA34.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Refresh()

        Try
            'Kostenart Null
            If KA34.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA34.Value = ""
            Exit Sub
        End Try

        For Each UG1Zeile As UltraGridRow In KAANZ.Rows
            If GL.iBSStr(UG1Zeile.Cells("NUMMER").Value).Trim = KA34.Value Then
                UG1Zeile.Activated = True
                UG1Zeile.Selected = True
                Exit Sub
            End If
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA34.Value & "' ist nicht vorhanden!")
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
        ' KA34 is emptied and refocused after the message so the invalid code cannot remain in the
        ' field.
        KA34.Value = Nothing
        KA34.Focus()
    End Sub

    ''' <summary>
    ''' Entry handling for KA35, the last field that shows the column 3 hint.
    ''' </summary>
    Private Sub KA35_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA35.Enter

        'Vordergrundfarbe und Hintergrundfarbe auf aktiv setzen
        KA35.Appearance.ForeColor = FARBE_AKT_V
        KA35.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kostenart der Spalte 3..")

        Refresh()

        If GL.iBSStr(KA35.Value) <> "" Then
            For Each UG1Zeile As UltraGridRow In KAANZ.Rows
                If GL.iBSStr(UG1Zeile.Cells("NUMMER").Value).Trim = KA35.Value Then
                    UG1Zeile.Activated = True
                    UG1Zeile.Selected = True
                    Exit Sub
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Down and Enter leave the column 3 group and move on to KA41, while Up returns to KA34.
    ''' </summary>
    Private Sub KA35_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA35.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA34.Focus()

            Case Keys.Down
                KA41.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                KA41.Focus()

            Case Keys.F16
                '-------Tastendruck soll AUS F7 Buchen kommen!----------
                F7.PerformClick()
                '-------------------------------------------------------

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Leave check for KA35. The first NUMMER match ends the handler before any dialog is built.
    ''' </summary>
    Private Sub KA35_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles KA35.Leave

        'Vordergrundfarbe und Hintergrundfarbe auf anzeigen setzen
        KA35.Appearance.ForeColor = FARBE_ANZ_V
        KA35.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

        Refresh()

        Try
            'Kostenart Null
            If KA35.Value = Nothing Then Exit Sub
        Catch ex As Exception
            KA35.Value = ""
            Exit Sub
        End Try

        For Each UG1Zeile As UltraGridRow In KAANZ.Rows
            If GL.iBSStr(UG1Zeile.Cells("NUMMER").Value).Trim = KA35.Value Then
                UG1Zeile.Activated = True
                UG1Zeile.Selected = True
                Exit Sub
            End If
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA35.Value & "' ist nicht vorhanden!")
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
        KA35.Value = Nothing
        ' Focus stays in KA35 until it holds a known code or is left empty.
        KA35.Focus()
    End Sub

    ''' <summary>
    ''' KA41 opens the column 4 group and shows that hint. Otherwise it preselects a matching grid
    ''' row just like the column 3 fields.
    ''' </summary>
    Private Sub KA41_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles KA41.Enter

        'Vordergrundfarbe und Hintergrundfarbe auf aktiv setzen
        KA41.Appearance.ForeColor = FARBE_AKT_V
        KA41.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kostenart der Spalte 4..")

        Refresh()

        If GL.iBSStr(KA41.Value) <> "" Then
            For Each UG1Zeile As UltraGridRow In KAANZ.Rows
                If GL.iBSStr(UG1Zeile.Cells("NUMMER").Value).Trim = KA41.Value Then
                    UG1Zeile.Activated = True
                    UG1Zeile.Selected = True
                    Exit Sub
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' KA41 links back to KA35 with Up and forward to KA42 with Down or Enter, so the focus chain
    ''' crosses between the two column groups.
    ''' </summary>
    Private Sub KA41_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA41.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KA35.Focus()

            Case Keys.Down
                KA42.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                KA42.Focus()

            ' As in the other fields, F16 here triggers the F7 button's Click.
            Case Keys.F16
                '-------Tastendruck soll AUS F7 Buchen kommen!----------
                F7.PerformClick()
                '-------------------------------------------------------

            Case Keys.End

        End Select
    End Sub

End Class
