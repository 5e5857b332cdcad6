' Handles part of a form's user interface: it restores the F8 control's look when the mouse
' leaves, resets the window to a fixed size and position, closes the form, starts the client
' routine in KAS111, and manages four input boxes. Each box, on Enter, stores its name in the
' shared AKT_FELD string and switches to the active colours FARBE_AKT_V/H. On Leave it returns to
' the display colours FARBE_ANZ_V/H and clears the status text. KeyDown handlers chain the boxes
' in the order PA12, PA13_XML, PA13_BAR, PA14_XML, PA14_BAR, F8: Up moves back one step, while
' Down or Return moves forward one step.
Partial Public Class KABPE111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Felder"

#End Region

#Region "F8"

    ''' <summary>
    ''' Puts F8 back to its normal colour and font. HoverFont is then no longer the displayed font,
    ''' so it is disposed and set to Nothing; the Nothing check means a second MouseLeave does
    ''' nothing more.
    ''' </summary>
    Private Sub F8_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
    End Sub


#End Region

#Region "<Fenster> Normal"

    ''' <summary>
    ''' The toolbar button just triggers the menu item, so both share one code path, including the
    ''' StartMerker guard.
    ''' </summary>
    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub


    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        ' While StartMerker is set, the whole reset is skipped and the window keeps its current
        ' size and position.
        If StartMerker Then Exit Sub

        ' The x_pos and y_pos fields are reset too, so after this call they hold the placement
        ' actually used: (0,0) with a 923 by 570 size.
        x_pos = 0
        y_pos = 0
        Me.Width = 923
        Me.Height = 570

        ' The window leaves the Maximized or Minimized state first, so the bounds set next apply
        ' to the visible window.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        ' 455 of the 923-pixel width puts the vertical splitter at about the middle.
        SPLITTER_VER.SplitterDistance = 455

        ' Runs only after the size and splitter position are final.
        L_SETZE_VG()

        Exit Sub

    End Sub

#End Region

#Region "<Fenster> Beenden"

    ''' <summary>
    ''' Close raises the form's normal closing events, so any closing handlers still run.
    ''' </summary>
    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

#End Region

#Region "<Fenster> Fastviewer-Client"

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

#End Region

#Region "Textfelder einstellen"

#Region "Diverse Felder einstellen"

#Region "PA13_XML"

    Private Sub PA13_XML_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA13_XML.Enter
        ' The string must match the control name exactly, because AKT_FELD is the only record of
        ' which box has focus.
        AKT_FELD = "PA13_XML"
        PA13_XML.Appearance.ForeColor = FARBE_AKT_V
        PA13_XML.Appearance.BackColor = FARBE_AKT_H
        ' Only the two XML boxes show this hint; the BAR boxes clear the status text instead.
        Me.iBS_SetStatusText("Die XML Codierung [XXX] wird umgesetzt zu Positionsart 1,2,3...")
    End Sub

    Private Sub PA13_XML_KeyDown(ByVal sender As Object,
                                 ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA13_XML.KeyDown

        ' KeyValue codes: 38 is Up, 40 is Down, 13 is Return. The cases with no body do nothing,
        ' and e.Handled is never set, so Tab and the other listed keys keep their default
        ' behaviour.
        Select Case e.KeyValue

            Case 38                                                 'PFEIL NACH OBEN
                PA12.Focus()

            Case 40                                                 'PFEIL NACH UNTEN
                PA13_BAR.Focus()

            Case 39                                                 'PFEIL NACH RECHTS

            Case 37                                                 'PFEIL NACH LINKS

            Case 34  'Bild runter      '

            Case 36  'Pos1             '

            ' Return acts like the Down arrow and moves on to the next box.
            Case 13 'Return            '
                PA13_BAR.Focus()

            Case 9  'Tab               '

            Case 35  'End              '

        End Select

    End Sub

    Private Sub PA13_XML_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA13_XML.Leave
        ' Undoes the colours set in PA13_XML_Enter, so only the focused box looks active.
        PA13_XML.Appearance.ForeColor = FARBE_ANZ_V
        PA13_XML.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
    End Sub

#End Region

#Region "PA13_BAR"

    Private Sub PA13_BAR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA13_BAR.Enter
        AKT_FELD = "PA13_BAR"
        PA13_BAR.Appearance.ForeColor = FARBE_AKT_V
        PA13_BAR.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("")
    End Sub

    Private Sub PA13_BAR_KeyDown(ByVal sender As Object,
                                 ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA13_BAR.KeyDown

        ' The Up and Down targets are the two neighbours in the chain, so PA13_XML and PA14_XML
        ' point back to this box.
        Select Case e.KeyValue

            Case 38                                                 'PFEIL NACH OBEN
                PA13_XML.Focus()

            Case 40                                                 'PFEIL NACH UNTEN
                PA14_XML.Focus()

            Case 39                                                 'PFEIL NACH RECHTS

            Case 37                                                 'PFEIL NACH LINKS

            Case 34  'Bild runter      '

            Case 36  'Pos1             '

            Case 13 'Return            '
                PA14_XML.Focus()

            Case 9  'Tab               '

            Case 35  'End              '

        End Select

    End Sub

    Private Sub PA13_BAR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA13_BAR.Leave
        PA13_BAR.Appearance.ForeColor = FARBE_ANZ_V
        PA13_BAR.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
    End Sub

#End Region

#Region "PA14_XML"

    Private Sub PA14_XML_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA14_XML.Enter
        AKT_FELD = "PA14_XML"
        PA14_XML.Appearance.ForeColor = FARBE_AKT_V
        PA14_XML.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Die XML Codierung [XXX] wird umgesetzt zu Positionsart 1,2,3...")
    End Sub

    Private Sub PA14_XML_KeyDown(ByVal sender As Object,
                                 ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA14_XML.KeyDown

        ' Same pattern: Up goes to PA13_BAR, while Down and Return go to PA14_BAR.
        Select Case e.KeyValue

            Case 38                                                 'PFEIL NACH OBEN
                PA13_BAR.Focus()

            Case 40                                                 'PFEIL NACH UNTEN
                PA14_BAR.Focus()

            Case 39                                                 'PFEIL NACH RECHTS

            Case 37                                                 'PFEIL NACH LINKS

            Case 34  'Bild runter      '

            Case 36  'Pos1             '

            Case 13 'Return            '
                PA14_BAR.Focus()

            Case 9  'Tab               '

            Case 35  'End              '

        End Select

    End Sub

    Private Sub PA14_XML_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA14_XML.Leave
        PA14_XML.Appearance.ForeColor = FARBE_ANZ_V
        PA14_XML.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
    End Sub

#End Region

#Region "PA14_BAR"

    Private Sub PA14_BAR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA14_BAR.Enter
        AKT_FELD = "PA14_BAR"
        PA14_BAR.Appearance.ForeColor = FARBE_AKT_V
        PA14_BAR.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("")
    End Sub

    Private Sub PA14_BAR_KeyDown(ByVal sender As Object,
                                 ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA14_BAR.KeyDown

        ' As the last box in the chain, Down and Return leave the group and move focus to F8.
        Select Case e.KeyValue

            Case 38                                                 'PFEIL NACH OBEN
                PA14_XML.Focus()

            Case 40                                                 'PFEIL NACH UNTEN
                F8.Focus()

            Case 39                                                 'PFEIL NACH RECHTS

            Case 37                                                 'PFEIL NACH LINKS

            Case 34  'Bild runter      '

            Case 36  'Pos1             '

            Case 13 'Return            '
                F8.Focus()

            Case 9  'Tab               '

            Case 35  'End              '

        End Select

    End Sub

    Private Sub PA14_BAR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA14_BAR.Leave
        ' Restores the display colours, matching the other Leave handlers.
        PA14_BAR.Appearance.ForeColor = FARBE_ANZ_V
        PA14_BAR.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
    End Sub

#End Region

#End Region

#End Region

End Class
