' Event handlers for three user dropdowns on the KASBK008 form. They give the dropdown that has
' focus the active colours and a hint in the status bar, send Tab and Return on to F8, and restore
' the display colours when focus leaves. The handlers share two form fields. ebene is raised from
' 1 to 2 the first time any of these dropdowns is entered, and AKT_FELD records which field is
' current. The InitializeLayout handlers reduce the list for 04 and 05 to a single visible column,
' BEZ, with the same width as DD_USER_01.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Class KASBK008
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Entering the dropdown counts as moving into the detail level, so the form's buttons and
    ''' fields are switched at that point.
    ''' </summary>
    Private Sub DD_USER_03_Enter(sender As Object, e As EventArgs) Handles DD_USER_03.Enter
        ' L_SCHALTEN runs only on the step from level 1 to 2; entering again at level 2 skips the
        ' switch.
        If ebene = 1 Then
            ebene = 2                   'Sprung von Ebene 1 auf Ebene 2
            L_SCHALTEN()                'Buttons- und Feldbelegung ändern
        End If
        ' Other code can read AKT_FELD to tell which field is active; the value "USER_03"
        ' identifies this dropdown.
        AKT_FELD = "USER_03"
        DD_USER_03.Appearance.ForeColor = BAR_Global.FARBE_AKT_V       'Farbe für aktives Feld(Vordergrund)
        DD_USER_03.Appearance.BackColor = BAR_Global.FARBE_AKT_H       'Farbe für aktives Feld(Hintergrund)
        ' The hint stays in the status bar until the Leave handler clears it with an empty string.
        iBS_SetStatusText("Bei Hinterlegung eines Benutzers in diesem Belegkreis hat dieser in der Allgemeinfaktura nur Zugriff auf die so gekennzeichneten Belegkreise.")
        ' Repaints straight away so the new colours and the status text show before the user
        ' types.
        Refresh()
    End Sub

    Private Sub DD_USER_03_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_USER_03.KeyDown
        ' Cases with no statements match but do nothing here. Because e.Handled is never set,
        ' those keys still reach the control's own default handling.
        Select Case e.KeyValue
            Case 38                     'Pfeil hoch
            Case 40                     'Pfeil runter
            Case 39                     'Pfeil rechts
            Case 37                     'Pfeil links
            Case 34                     'Pfeil unten
            Case 36                     'Pfeil oben
            ' Tab and Return both move focus to F8, not to the next control in the tab order.
            Case 09                     'Tabulator
                F8.Focus()
            Case 13                     'Return
                F8.Focus()
            ' Key value 127 clicks F7, which runs F7's Click handler just as a mouse click would.
            Case 127                    'entf
                F7.PerformClick()
            Case 35                     ' Ende F5
        End Select
    End Sub

    ''' <summary>
    ''' Undoes what the Enter handler did by setting the display colours back and clearing the
    ''' status text.
    ''' </summary>
    Private Sub DD_USER_03_Leave(sender As Object, e As EventArgs) Handles DD_USER_03.Leave
        DD_USER_03.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V        'Farbe für Anzeigefeld(Vordergrund)
        DD_USER_03.Appearance.BackColor = BAR_Global.FARBE_ANZ_H        'Farbe für Anzeigefeld(Hintergrund)
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Shapes the dropdown list so that it shows a single column, BEZ, with no header row.
    ''' </summary>
    Private Sub DD_USER_04_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_USER_04.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            ' Gives the cell under the mouse pointer a dark blue on light blue highlight.
            DD_USER_04.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            DD_USER_04.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            band.ColHeadersVisible = False
            Dim j As Integer = -1

            For Each column As UltraGridColumn In band.Columns
                column.Header.Appearance.TextVAlign = VAlign.Middle
                column.CellAppearance.TextVAlign = VAlign.Middle
                ' The key is lower-cased before the comparison, so a column named "BEZ", "Bez" or
                ' "bez" all match here.
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = "Benutzer"
                        ' The width is taken from DD_USER_01 so that every user dropdown shows the
                        ' same width.
                        column.Width = DD_USER_01.Width
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    ' Every column except BEZ is hidden, so whatever the data source brings in,
                    ' only the user name is shown.
                    Case Else
                        column.Hidden = True
                End Select
            Next
            ' j starts at -1 and is raised once, so here it is 0 and BEZ becomes the first visible
            ' column.
            j = j + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = j

        Catch ex As Exception
            ' Any exception in the layout setup goes to GL.Fehlermeldung together with the current
            ' stack trace and is not rethrown, so the form keeps running.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as the DD_USER_03 Enter handler: the level switch, the active colours and the
    ''' same hint.
    ''' </summary>
    Private Sub DD_USER_04_Enter(sender As Object, e As EventArgs) Handles DD_USER_04.Enter
        If ebene = 1 Then
            ebene = 2                   'Sprung von Ebene 1 auf Ebene 2
            L_SCHALTEN()                'Buttons- und Feldbelegung ändern
        End If
        ' "USER_04" marks this dropdown as the active field.
        AKT_FELD = "USER_04"
        DD_USER_04.Appearance.ForeColor = BAR_Global.FARBE_AKT_V       'Farbe für aktives Feld(Vordergrund)
        DD_USER_04.Appearance.BackColor = BAR_Global.FARBE_AKT_H       'Farbe für aktives Feld(Hintergrund)
        iBS_SetStatusText("Bei Hinterlegung eines Benutzers in diesem Belegkreis hat dieser in der Allgemeinfaktura nur Zugriff auf die so gekennzeichneten Belegkreise.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Handles keys the same way as DD_USER_03: Tab and Return go to F8, key value 127 clicks F7,
    ''' and the other cases do nothing.
    ''' </summary>
    Private Sub DD_USER_04_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_USER_04.KeyDown
        Select Case e.KeyValue
            Case 38                     'Pfeil hoch
            Case 40                     'Pfeil runter
            Case 39                     'Pfeil rechts
            Case 37                     'Pfeil links
            Case 34                     'Pfeil unten
            Case 36                     'Pfeil oben
            Case 09                     'Tabulator
                F8.Focus()
            Case 13                     'Return
                F8.Focus()
            Case 127                    'entf
                F7.PerformClick()
            Case 35                     ' Ende F5
        End Select
    End Sub

    ''' <summary>
    ''' Puts back the display colours and clears the hint that was set on Enter.
    ''' </summary>
    Private Sub DD_USER_04_Leave(sender As Object, e As EventArgs) Handles DD_USER_04.Leave
        DD_USER_04.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V        'Farbe für Anzeigefeld(Vordergrund)
        DD_USER_04.Appearance.BackColor = BAR_Global.FARBE_ANZ_H        'Farbe für Anzeigefeld(Hintergrund)
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Same layout as DD_USER_04: only BEZ stays visible, at DD_USER_01's width and at position 0.
    ''' </summary>
    Private Sub DD_USER_05_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_USER_05.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            DD_USER_05.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            DD_USER_05.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            band.ColHeadersVisible = False
            Dim j As Integer = -1

            For Each column As UltraGridColumn In band.Columns
                column.Header.Appearance.TextVAlign = VAlign.Middle
                column.CellAppearance.TextVAlign = VAlign.Middle
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = "Benutzer"
                        column.Width = DD_USER_01.Width
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        column.Hidden = True
                End Select
            Next
            j = j + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = j

        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the other Enter handlers; which dropdown is active differs only in the AKT_FELD
    ''' value "USER_05".
    ''' </summary>
    Private Sub DD_USER_05_Enter(sender As Object, e As EventArgs) Handles DD_USER_05.Enter
        If ebene = 1 Then
            ebene = 2                   'Sprung von Ebene 1 auf Ebene 2
            L_SCHALTEN()                'Buttons- und Feldbelegung ändern
        End If
        AKT_FELD = "USER_05"
        DD_USER_05.Appearance.ForeColor = BAR_Global.FARBE_AKT_V       'Farbe für aktives Feld(Vordergrund)
        DD_USER_05.Appearance.BackColor = BAR_Global.FARBE_AKT_H       'Farbe für aktives Feld(Hintergrund)
        iBS_SetStatusText("Bei Hinterlegung eines Benutzers in diesem Belegkreis hat dieser in der Allgemeinfaktura nur Zugriff auf die so gekennzeichneten Belegkreise.")
        Refresh()
    End Sub

    ''' <summary>
    ''' The key mapping matches the other two dropdowns, so a key in any of the three leads to the
    ''' same action.
    ''' </summary>
    Private Sub DD_USER_05_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_USER_05.KeyDown
        Select Case e.KeyValue
            Case 38                     'Pfeil hoch
            Case 40                     'Pfeil runter
            Case 39                     'Pfeil rechts
            Case 37                     'Pfeil links
            Case 34                     'Pfeil unten
            Case 36                     'Pfeil oben
            Case 09                     'Tabulator
                F8.Focus()
            Case 13                     'Return
                F8.Focus()
            Case 127                    'entf
                F7.PerformClick()
            Case 35                     ' Ende F5
        End Select
    End Sub

    ''' <summary>
    ''' The last Leave handler does the same as the others, so whichever of these dropdowns loses
    ''' focus, its display colours return and the status text is cleared.
    ''' </summary>
    Private Sub DD_USER_05_Leave(sender As Object, e As EventArgs) Handles DD_USER_05.Leave
        DD_USER_05.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V        'Farbe für Anzeigefeld(Vordergrund)
        DD_USER_05.Appearance.BackColor = BAR_Global.FARBE_ANZ_H        'Farbe für Anzeigefeld(Hintergrund)
        iBS_SetStatusText("")
        Refresh()
    End Sub

End Class
