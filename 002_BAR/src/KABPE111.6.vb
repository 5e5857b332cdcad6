' Event handlers for one part of the KABPE111 form. Each field from PA07 to PA12 holds a
' position-type number, and each one is kept in step with the PAANZ grid by activating the grid
' row whose NUMMER cell matches it. On Enter a field records itself in AKT_FELD, takes the active
' colours and sets its status text. Up, Down and Enter move focus through the chain PA07 to PA12
' and then PA13_XML. On Leave the display colours come back, and a number that is in no row raises
' an ASK message, clears the field and keeps focus there. The F7 and F8 handlers share one bold
' hover font for mouse-over highlighting.
Option Explicit On

Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Public Class KABPE111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when focus leaves PA07. It first puts back the display colours and an empty status
    ''' text, so these are restored even when the handler exits early.
    ''' </summary>
    Private Sub PA07_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA07.Leave
        PA07.Appearance.ForeColor = FARBE_ANZ_V
        PA07.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' The Nothing comparison is late-bound on the field's Value. Under Visual Basic's rules a
        ' zero or empty string also counts as Nothing, so such a value ends the handler without
        ' validation. If the comparison throws, the field is set to 0 and no message is shown.
        Try
            If PA07.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA07.Value = 0
            Exit Sub
        End Try
        ' Looks for the first row whose NUMMER text equals the field's text and activates it, so
        ' the grid shows the chosen type. The match is by string, so a typed 5 finds a row showing
        ' "5" but not one showing "05".
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA07.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
        ' Reached only when no row matched. ASKText is emptied first so no entries from an earlier
        ' prompt are left, then the message parameters are collected into it by key. T0 holds the
        ' "position type not found" text, B0 holds a single OK button, and the other text and
        ' button slots are set to empty.
        ASKText = ""
        Call PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        Call PutItemID(ASKText, "T1", "")
        Call PutItemID(ASKText, "T2", "")
        Call PutItemID(ASKText, "T3", "")
        Call PutItemID(ASKText, "T4", "")
        Call PutItemID(ASKText, "T5", "")
        Call PutItemID(ASKText, "B0", "OK")
        Call PutItemID(ASKText, "B1", "")
        Call PutItemID(ASKText, "B2", "")
        Call PutItemID(ASKText, "B3", "")
        Call PutItemID(ASKText, "B4", "")
        Call PutItemID(ASKText, "B5", "")
        Call PutItemID(ASKText, "BI", "F")
        ' DollarStatus is reset before ASK is called, since ASK is shown here only as a
        ' parameterless call that works from this shared state.
        DollarStatus = 0
        Call ASK()
        ' Clearing the value before taking focus back means the user has to enter a valid number.
        ' It also means the Enter handler's Nothing check exits at once, with no row search.
        PA07.Value = Nothing
        PA07.Focus()
    End Sub
    ''' <summary>
    ''' Marks PA08 as the current field in AKT_FELD and applies the active colours. If the field
    ''' already holds a number, its grid row is activated. Unlike Leave, a number with no matching
    ''' row is silently ignored here.
    ''' </summary>
    Private Sub PA08_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA08.Enter
        AKT_FELD = "PA08"
        PA08.Appearance.ForeColor = FARBE_AKT_V
        PA08.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        ' The same guard as in Leave: an empty or zero value stops here, and a value whose
        ' comparison throws is reset to 0.
        Try
            If PA08.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA08.Value = 0
            Exit Sub
        End Try
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA08.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Moves focus with the keyboard. Up goes to PA07, and Down or Enter go to PA09. The other
    ''' listed keys have empty cases, and e.Handled is never set, so those keys keep the control's
    ''' default behaviour.
    ''' </summary>
    Private Sub PA08_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA08.KeyDown
        With e
            Select Case .KeyValue
                Case Is = 38 '+PFeil auf
                    PA07.Focus()
                Case Is = 40 '+PFeil ab
                    PA09.Focus()
                Case Is = 39 '+PFeil rechts
                Case Is = 37 '+PFeil links
                Case Is = 34 '+bild ab
                Case Is = 36 '+Pos 1
                Case Is = 13 '+Enter
                    PA09.Focus()
                Case Is = 9 '+Tab
                Case Is = 35 '+Ende
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Same validation as PA07_Leave, applied to PA08. A number not found in PAANZ causes the
    ''' message, clears the field and takes focus back to PA08.
    ''' </summary>
    Private Sub PA08_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA08.Leave
        PA08.Appearance.ForeColor = FARBE_ANZ_V
        PA08.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Try
            If PA08.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA08.Value = 0
            Exit Sub
        End Try
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA08.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
        ' Builds the same not-found prompt as the other Leave handlers. Any change to the message
        ' layout has to be repeated in each of them.
        ASKText = ""
        Call PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        Call PutItemID(ASKText, "T1", "")
        Call PutItemID(ASKText, "T2", "")
        Call PutItemID(ASKText, "T3", "")
        Call PutItemID(ASKText, "T4", "")
        Call PutItemID(ASKText, "T5", "")
        Call PutItemID(ASKText, "B0", "OK")
        Call PutItemID(ASKText, "B1", "")
        Call PutItemID(ASKText, "B2", "")
        Call PutItemID(ASKText, "B3", "")
        Call PutItemID(ASKText, "B4", "")
        Call PutItemID(ASKText, "B5", "")
        Call PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        Call ASK()
        PA08.Value = Nothing
        PA08.Focus()
    End Sub
    ''' <summary>
    ''' Enter handler for PA09, set up like PA08_Enter. It activates the PAANZ row for the current
    ''' number, if there is one.
    ''' </summary>
    Private Sub PA09_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA09.Enter
        AKT_FELD = "PA09"
        PA09.Appearance.ForeColor = FARBE_AKT_V
        PA09.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Try
            If PA09.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA09.Value = 0
            Exit Sub
        End Try
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA09.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Up returns to PA08. Down or Enter continue to PA10.
    ''' </summary>
    Private Sub PA09_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA09.KeyDown
        With e
            Select Case .KeyValue
                Case Is = 38 '+PFeil auf
                    PA08.Focus()
                Case Is = 40 '+PFeil ab
                    PA10.Focus()
                Case Is = 39 '+PFeil rechts
                Case Is = 37 '+PFeil links
                Case Is = 34 '+bild ab
                Case Is = 36 '+Pos 1
                Case Is = 13 '+Enter
                    PA10.Focus()
                Case Is = 9 '+Tab
                Case Is = 35 '+Ende
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Leave validation for PA09. On no match it shows the prompt and keeps focus in PA09 until a
    ''' listed number or an empty value is entered.
    ''' </summary>
    Private Sub PA09_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA09.Leave
        PA09.Appearance.ForeColor = FARBE_ANZ_V
        PA09.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Try
            If PA09.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA09.Value = 0
            Exit Sub
        End Try
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA09.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
        ASKText = ""
        Call PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        Call PutItemID(ASKText, "T1", "")
        Call PutItemID(ASKText, "T2", "")
        Call PutItemID(ASKText, "T3", "")
        Call PutItemID(ASKText, "T4", "")
        Call PutItemID(ASKText, "T5", "")
        Call PutItemID(ASKText, "B0", "OK")
        Call PutItemID(ASKText, "B1", "")
        Call PutItemID(ASKText, "B2", "")
        Call PutItemID(ASKText, "B3", "")
        Call PutItemID(ASKText, "B4", "")
        Call PutItemID(ASKText, "B5", "")
        Call PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        Call ASK()
        PA09.Value = Nothing
        PA09.Focus()
    End Sub
    ''' <summary>
    ''' Enter handler for PA10: it sets AKT_FELD, the colours and an empty status text, then syncs
    ''' the grid row.
    ''' </summary>
    Private Sub PA10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA10.Enter
        AKT_FELD = "PA10"
        PA10.Appearance.ForeColor = FARBE_AKT_V
        PA10.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Try
            If PA10.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA10.Value = 0
            Exit Sub
        End Try
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA10.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Up returns to PA09. Down or Enter continue to PA11.
    ''' </summary>
    Private Sub PA10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA10.KeyDown
        With e
            Select Case .KeyValue
                Case Is = 38 '+PFeil auf
                    PA09.Focus()
                Case Is = 40 '+PFeil ab
                    PA11.Focus()
                Case Is = 39 '+PFeil rechts
                Case Is = 37 '+PFeil links
                Case Is = 34 '+bild ab
                Case Is = 36 '+Pos 1
                Case Is = 13 '+Enter
                    PA11.Focus()
                Case Is = 9 '+Tab
                Case Is = 35 '+Ende
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Leave validation for PA10, with the same rules: empty or zero passes, a comparison error
    ''' resets to 0, and an unknown number prompts and refocuses.
    ''' </summary>
    Private Sub PA10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA10.Leave
        PA10.Appearance.ForeColor = FARBE_ANZ_V
        PA10.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Try
            If PA10.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA10.Value = 0
            Exit Sub
        End Try
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA10.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
        ASKText = ""
        Call PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        Call PutItemID(ASKText, "T1", "")
        Call PutItemID(ASKText, "T2", "")
        Call PutItemID(ASKText, "T3", "")
        Call PutItemID(ASKText, "T4", "")
        Call PutItemID(ASKText, "T5", "")
        Call PutItemID(ASKText, "B0", "OK")
        Call PutItemID(ASKText, "B1", "")
        Call PutItemID(ASKText, "B2", "")
        Call PutItemID(ASKText, "B3", "")
        Call PutItemID(ASKText, "B4", "")
        Call PutItemID(ASKText, "B5", "")
        Call PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        Call ASK()
        PA10.Value = Nothing
        PA10.Focus()
    End Sub
    ''' <summary>
    ''' Enter handler for PA11. It differs from the earlier fields only in its status text, which
    ''' describes the XML coding (withouttotal) linked to this field.
    ''' </summary>
    Private Sub PA11_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA11.Enter
        AKT_FELD = "PA11"
        PA11.Appearance.ForeColor = FARBE_AKT_V
        PA11.Appearance.BackColor = FARBE_AKT_H
        ' This text stays visible while PA11 has focus. PA11_Leave clears it again with an empty
        ' status text.
        iBS_SetStatusText("Die XML Codierung (withouttotal) ergibt eine Bedarfsposition ohne GP.")
        Try
            If PA11.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA11.Value = 0
            Exit Sub
        End Try
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA11.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Up returns to PA10. Down or Enter continue to PA12.
    ''' </summary>
    Private Sub PA11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA11.KeyDown
        With e
            Select Case .KeyValue
                Case Is = 38 '+PFeil auf
                    PA10.Focus()
                Case Is = 40 '+PFeil ab
                    PA12.Focus()
                Case Is = 39 '+PFeil rechts
                Case Is = 37 '+PFeil links
                Case Is = 34 '+bild ab
                Case Is = 36 '+Pos 1
                Case Is = 13 '+Enter
                    PA12.Focus()
                Case Is = 9 '+Tab
                Case Is = 35 '+Ende
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Leave validation for PA11. It also resets the status text set on Enter before it validates.
    ''' </summary>
    Private Sub PA11_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA11.Leave
        PA11.Appearance.ForeColor = FARBE_ANZ_V
        PA11.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Try
            If PA11.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA11.Value = 0
            Exit Sub
        End Try
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA11.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
        ASKText = ""
        Call PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        Call PutItemID(ASKText, "T1", "")
        Call PutItemID(ASKText, "T2", "")
        Call PutItemID(ASKText, "T3", "")
        Call PutItemID(ASKText, "T4", "")
        Call PutItemID(ASKText, "T5", "")
        Call PutItemID(ASKText, "B0", "OK")
        Call PutItemID(ASKText, "B1", "")
        Call PutItemID(ASKText, "B2", "")
        Call PutItemID(ASKText, "B3", "")
        Call PutItemID(ASKText, "B4", "")
        Call PutItemID(ASKText, "B5", "")
        Call PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        Call ASK()
        PA11.Value = Nothing
        PA11.Focus()
    End Sub
    ''' <summary>
    ''' Enter handler for PA12. Its status text describes the XML coding (withtotal), the
    ''' counterpart of the PA11 text.
    ''' </summary>
    Private Sub PA12_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA12.Enter
        AKT_FELD = "PA12"
        PA12.Appearance.ForeColor = FARBE_AKT_V
        PA12.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Die XML Codierung (withtotal) ergibt eine Bedarfsposition mit GP.")
        Try
            If PA12.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA12.Value = 0
            Exit Sub
        End Try
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA12.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' PA12 is the last field of this group. Down or Enter leave it for PA13_XML rather than
    ''' another PA field, and Up returns to PA11.
    ''' </summary>
    Private Sub PA12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA12.KeyDown
        With e
            Select Case .KeyValue
                Case Is = 38 '+PFeil auf
                    PA11.Focus()
                Case Is = 40 '+PFeil ab
                    PA13_XML.Focus()
                Case Is = 39 '+PFeil rechts
                Case Is = 37 '+PFeil links
                Case Is = 34 '+bild ab
                Case Is = 36 '+Pos 1
                Case Is = 13 '+Enter
                    PA13_XML.Focus()
                Case Is = 9 '+Tab
                Case Is = 35 '+Ende
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Leave validation for PA12, with the same rules as the other PA fields.
    ''' </summary>
    Private Sub PA12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA12.Leave
        PA12.Appearance.ForeColor = FARBE_ANZ_V
        PA12.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Try
            If PA12.Value = Nothing Then Exit Sub
        Catch ex As Exception
            PA12.Value = 0
            Exit Sub
        End Try
        Dim AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each AktRow In PAANZ.Rows
            If AktRow.Cells("NUMMER").Value.ToString = PA12.Value.ToString Then
                AktRow.Activated = True
                Exit Sub
            End If
        Next
        ASKText = ""
        Call PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        Call PutItemID(ASKText, "T1", "")
        Call PutItemID(ASKText, "T2", "")
        Call PutItemID(ASKText, "T3", "")
        Call PutItemID(ASKText, "T4", "")
        Call PutItemID(ASKText, "T5", "")
        Call PutItemID(ASKText, "B0", "OK")
        Call PutItemID(ASKText, "B1", "")
        Call PutItemID(ASKText, "B2", "")
        Call PutItemID(ASKText, "B3", "")
        Call PutItemID(ASKText, "B4", "")
        Call PutItemID(ASKText, "B5", "")
        Call PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        Call ASK()
        ' As in the other Leave handlers, clearing the value and then calling Focus makes PA12's
        ' Enter handler run again with an empty value.
        PA12.Value = Nothing
        PA12.Focus()
    End Sub
    ''' <summary>
    ''' A single bold font shared by the F7 and F8 hover handlers. It is created lazily on the first
    ''' MouseEnter and reused while it exists.
    ''' </summary>
    Private HoverFont As Font = Nothing
    ''' <summary>
    ''' Highlights F7 when the pointer moves over it: FTAbs as the text colour and the bold hover
    ''' font. It also moves keyboard focus to F7, so hovering alone takes focus from the current
    ''' field and runs that field's Leave validation.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        ' Creates the font only when none exists, so repeated enters without a leave reuse one
        ' instance. It uses the FTAfx family at size 8.
        If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = HoverFont
        F7.Focus()
    End Sub
    ''' <summary>
    ''' Restores F7's normal look with FTAbi and FTAf0. It then disposes the shared hover font and
    ''' sets the field to Nothing, so the next MouseEnter on F7 or F8 builds a new one.
    ''' </summary>
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
        ' F7's Font is switched to FTAf0 on the line before, so the font disposed here is no
        ' longer assigned to F7.
        If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
    End Sub
    ''' <summary>
    ''' Same highlighting as F7_MouseEnter, applied to F8. It reuses the shared hover font if one
    ''' still exists, and it also moves focus to F8.
    ''' </summary>
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Font = HoverFont
        F8.Focus()
    End Sub

End Class 'KABPE111
