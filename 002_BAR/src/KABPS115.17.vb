' Sets up event handling for part of the KABPS115 form: info menu items, the CB_BINA combo box,
' and hover styling for the function-key controls F4, F5 and F7. One info entry forwards its click
' to tsm_INFO, while each of the other info items opens the same web address through the shell.
' The combo box reacts to a few navigation keys and restores its look when focus leaves. Each
' function key switches to a bold hover font and FTAbs colour on mouse enter, and back to FTAf0
' and FTAbi on mouse leave.
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Infragistics.Documents.Report

Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "tsm Menue Info enter"
    ''' <summary>
    ''' Delegates to tsm_INFO through PerformClick, so both menu items run the same click logic.
    ''' </summary>
    Private Sub tsm_INFO_I_Click(sender As System.Object, e As System.EventArgs) Handles tsm_INFO_I.Click
        Me.tsm_INFO.PerformClick()
    End Sub

    Private Sub tsm_I_Valnolio_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Valnolio.Click
        ' Process.Start with a web address hands it to the system's default handler, usually the
        ' browser; every handler in this region opens the same address.
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Miberen_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Miberen.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Fenrivia_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Fenrivia.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Beck_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Beck.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub
    Private Sub tsm_I_Breukel_Click(sender As Object, e As EventArgs) Handles tsm_I_Breukel.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub
    Private Sub tsm_I_Bumb_Click(sender As Object, e As EventArgs) Handles tsm_I_Bumb.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub
    Private Sub tsm_I_Höhne_Click(sender As Object, e As EventArgs) Handles tsm_I_Höhne.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub
#End Region

#Region "CB_BINA"
    ''' <summary>
    ''' Up, Down and Enter call Focus on the box that raised the event; the other listed keys and
    ''' any unlisted key take no action here.
    ''' </summary>
    Private Sub CB_BINA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_BINA.KeyDown
        Select Case e.KeyValue
            Case 38 'nach oben
                Me.CB_BINA.Focus()
            Case 40 'nach unten
                Me.CB_BINA.Focus()
            Case 39 'nach rechts
            Case 37 'nach links
            Case 34 'page down
            Case 36 'pos1
            Case 35 'end
            Case 13 'Enter
                Me.CB_BINA.Focus()
            Case 127
                'Entfernen
        End Select

    End Sub

    Private Sub CB_BINA_Leave(sender As System.Object, e As System.EventArgs) Handles CB_BINA.Leave
        ' The empty string clears the status text, and the background goes back to opaque light
        ' grey (alpha 255, RGB 240, 240, 240).
        Me.iBS_SetStatusText("")
        Me.CB_BINA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

#End Region

#Region "Function Key enter"
    ''' <summary>
    ''' Each field keeps the last hover font built for its key, so the next MouseEnter can dispose
    ''' of it once the key no longer shows it.
    ''' </summary>
    Private F4HoverFont, F5HoverFont, F7HoverFont As System.Drawing.Font

    Private Sub F4_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F4.MouseEnter
        F4.ForeColor = FTAbs
        ' A new 8-point bold font is built on every hover; the previous hover font is released.
        Dim oldHoverFont As System.Drawing.Font = F4HoverFont
        F4HoverFont = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        ' The new font is assigned before the old one is disposed, so the control never holds a
        ' disposed font.
        F4.Font = F4HoverFont
        If oldHoverFont IsNot Nothing Then oldHoverFont.Dispose()
        ' Hovering also moves keyboard focus to the key.
        F4.Focus()
    End Sub

    Private Sub F4_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F4.MouseLeave
        F4.ForeColor = FTAbi
        ' Leaving switches to FTAf0, but F4HoverFont stays undisposed until the next MouseEnter
        ' replaces it.
        F4.Font = FTAf0
    End Sub
    Private Sub F5_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        ' Same font swap as F4, using F5's own field so the keys never dispose of each other's
        ' fonts.
        Dim oldHoverFont As System.Drawing.Font = F5HoverFont
        F5HoverFont = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F5.Font = F5HoverFont
        If oldHoverFont IsNot Nothing Then oldHoverFont.Dispose()
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        ' Same font swap as F4, with F7HoverFont holding the font between hovers.
        Dim oldHoverFont As System.Drawing.Font = F7HoverFont
        F7HoverFont = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = F7HoverFont
        If oldHoverFont IsNot Nothing Then oldHoverFont.Dispose()
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub


#End Region

End Class
