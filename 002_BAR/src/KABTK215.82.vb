' Code-behind for the KABTK215 form, covering hover styling of the F4–F11 controls, a modal call
' to KABZG111 followed by a reload, pink marking of position rows and a type-ahead position
' search. The search starts in tsm_F_Click: SUPOS is the input box, each text change filters dvPOS
' into the FIANZ hit grid, and Enter, Tab or a click in FIANZ ends search mode and jumps the main
' grid OZANZ to the chosen OZ_. Every jump path writes the chosen value to OZAktuell, clears the
' OZANZ selection, stops at the first row for which L_HOLE_OZ returns True and then calls
' L_ANZ_OZ. Escape or F7 closes the search without a jump. The hover handlers share the single
' HoverFont field, and StartMerker blocks the Leave and Click logic while it is set.
Option Strict Off
Option Explicit On

Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0

    End Sub

    ''' <summary>
    ''' Holds the bold font created by the latest MouseEnter so that the matching MouseLeave can
    ''' dispose exactly that instance.
    ''' </summary>
    Private HoverFont As Drawing.Font

    ''' <summary>
    ''' Resets the control to FTAf0 before disposing, so the control never keeps a disposed font.
    ''' The old font is disposed and HoverFont cleared only when the old font is the same instance
    ''' as HoverFont. Any other font, such as a shared FTA font, is left untouched.
    ''' </summary>
    Private Sub L_HoverFontFreigeben(btn As Control)
        Dim alt As Drawing.Font = btn.Font
        btn.Font = FTAf0
        If alt IsNot Nothing AndAlso alt Is HoverFont Then
            HoverFont = Nothing
            alt.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Sets the highlight colour, creates a new 8-point bold font from FTAfx, stores it in
    ''' HoverFont and moves focus to the control. The matching MouseLeave undoes this through
    ''' L_HoverFontFreigeben, and F5–F11 follow the same pattern.
    ''' </summary>
    Private Sub F4_MouseEnter(sender As Object, e As EventArgs) Handles F4.MouseEnter
        F4.ForeColor = FTAbs
        HoverFont = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F4.Font = HoverFont
        F4.Focus()


    End Sub
    Private Sub F4_MouseLeave(sender As Object, e As EventArgs) Handles F4.MouseLeave
        F4.ForeColor = FTAbi
        L_HoverFontFreigeben(F4)

    End Sub
    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        HoverFont = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F5.Font = HoverFont
        F5.Focus()


    End Sub
    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        L_HoverFontFreigeben(F5)

    End Sub
    Private Sub F6_MouseEnter(sender As Object, e As EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        HoverFont = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F6.Font = HoverFont
        F6.Focus()


    End Sub
    Private Sub F6_MouseLeave(sender As Object, e As EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        L_HoverFontFreigeben(F6)

    End Sub
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        HoverFont = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = HoverFont
        F7.Focus()


    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        L_HoverFontFreigeben(F7)

    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        HoverFont = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F8.Font = HoverFont
        F8.Focus()

    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        L_HoverFontFreigeben(F8)

    End Sub
    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        HoverFont = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F11.Font = HoverFont
        F11.Focus()


    End Sub
    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        L_HoverFontFreigeben(F11)

    End Sub

    ''' <summary>
    ''' Opens KABZG111 modally with this form disabled, and Finally re-enables the form and disposes
    ''' the dialog on both paths. If ShowDialog throws, an error message is built and the sub exits,
    ''' so the reloads below run only after a normal close.
    ''' </summary>
    Private Sub tsf_KABZG111_Click(sender As Object, e As EventArgs) Handles tsf_KABZG111.Click

        PROJEKT_AKT = PROJEKT_NR

        Dim assembly As KABZG111
        assembly = New KABZG111()
        assembly.ShowInTaskbar = False
        Try
            Me.Enabled = False
            assembly.ShowDialog()
        Catch ex As Exception
            Dim SF As New Diagnostics.StackTrace(ex, True)
            Dim FM As New GL.Fehlermeldung(SF, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
            assembly.Dispose()
        End Try

        ' Reloads KA and PS data and redisplays position LEPO, in this order, once the dialog has
        ' closed.
        Call L_HOLE_KA()
        Call L_HOLE_PS()
        Call L_ANZ_OZ(LEPO)

    End Sub

    Private Sub OZANZ_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles OZANZ.InitializeRow
        ' die Row-Daten je nach Wunsch abändern
        If e.ReInitialize = True Then
        End If

        ' Marks the TX cell light pink when P_TREE is set and the text contains any of the three
        ' markers. Any exception, for example from a TX value without IndexOf, is swallowed, so
        ' row initialisation never fails here.
        Try
            ' 27.04.2021
            If P_TREE = True Then
                If e.Row.Cells("TX").Value.IndexOf("[NEP]") >= 0 Or e.Row.Cells("TX").Value.IndexOf("[Text]") >= 0 Or e.Row.Cells("TX").Value.IndexOf("[???]") >= 0 Then
                    e.Row.Cells("TX").Appearance.BackColor = Drawing.Color.LightPink
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub tsb_POSU_Click(sender As Object, e As EventArgs) Handles tsb_POSU.Click
        ' Passes OZAktuell as both arguments, then unchecks the button so it acts as a push button
        ' rather than a toggle.
        Call L_ANZ_ST(OZAktuell, OZAktuell)
        tsb_POSU.Checked = False
    End Sub

    ''' <summary>
    ''' Enters search mode by showing SUPOS 300 px wide at UPB's position and replacing OZANZ with
    ''' FIANZ docked full, first bound to the unfiltered dtPOS. Input is forced to lower case, and
    ''' focusing SUPOS triggers SUPOS_Enter's help text.
    ''' </summary>
    Private Sub tsm_F_Click(sender As Object, e As EventArgs) Handles tsm_F.Click
        SUPOS.Visible = True
        SUPOS.Width = 300
        OZANZ.Hide()
        FIANZ.Show()
        FIANZ.Dock = DockStyle.Fill
        SUPOS.Location = New Point(UPB.Location.X, UPB.Location.Y)

        SUPOS.Appearance.ForeColor = Color.Black
        SUPOS.Appearance.BackColor = Color.Wheat
        SUPOS.CharacterCasing = CharacterCasing.Lower
        FIANZ.DataSource = dtPOS
        SUPOS.Focus()

    End Sub

    Private Sub SUPOS_Enter(sender As Object, e As EventArgs) Handles SUPOS.Enter
        iBS_SetStatusText(
        "Dynamisches Suchen im LV. " &
        "Nach Eingabe des Suchbegriffes die gewünschte Position anklicken und anzeigen oder mit 'Enter' in die Trefferliste verzweigen. " &
        "'ESC' oder 'F7' beendet diese Funktion.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Navigation keys do nothing, Return or Tab set mitEnter, and Escape or F7 leave search mode.
    ''' On Enter with exactly one hit in dvPOS, the code jumps straight to it. With more hits and
    ''' non-empty text, focus moves into FIANZ so the user can pick one there. Every exception is
    ''' swallowed.
    ''' </summary>
    Private Sub SUPOS_KeyDown(sender As Object, e As KeyEventArgs) Handles SUPOS.KeyDown
        Dim mitEnter As Boolean
        mitEnter = False
        Try
            Select Case e.KeyValue
                Case Keys.Delete, Keys.Down, Keys.Right, Keys.Left, Keys.PageDown, Keys.Home
                    ' Navigate in listbox
                Case Keys.Return, Keys.Tab
                    mitEnter = True
                Case Keys.F7
                    SUPOS.Visible = False
                    SUPOS.Value = ""
                    OZANZ.Show()
                    FIANZ.Hide()
                    Exit Sub
                Case Keys.Escape
                    SUPOS.Visible = False
                    SUPOS.Value = ""
                    OZANZ.Show()
                    FIANZ.Hide()
                    Exit Sub
            End Select

            If mitEnter Then
                If dvPOS.Count = 1 Then
                    SUPOS.Visible = False
                    SUPOS.Value = ""
                    OZANZ.Show()
                    FIANZ.Hide()
                    Try
                        ' If the OZ_ cell cannot be read, the sub exits with search mode already
                        ' closed and no jump made.
                        OZAktuell = iBSStr(FIANZ.Rows(0).Cells("OZ_").Value)
                    Catch ex As Exception
                        Exit Sub
                    End Try
                    For Each einZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                        einZeile.Activated = False : einZeile.Selected = False
                    Next
                    For Each GR As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                        If L_HOLE_OZ(GR) = True Then
                            Exit For
                        End If
                    Next
                    L_ANZ_OZ(OZAktuell)

                ElseIf SUPOS.TextLength > 0 Then
                    FIANZ.Focus()
                    ' Selects all hit rows, waits 100 ms on the UI thread and deselects them, so
                    ' the list flashes before the first row is activated. If FIANZ is empty,
                    ' Rows(0) throws and the outer Catch ends the handler.
                    For Each einZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In FIANZ.Rows
                        einZeile.Activated = True : einZeile.Selected = True
                    Next
                    Threading.Thread.Sleep(100)
                    For Each einZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In FIANZ.Rows
                        einZeile.Activated = False : einZeile.Selected = False
                    Next
                    FIANZ.Rows(0).Activated = True
                    FIANZ.Rows(0).Selected = True
                    iBS_SetStatusText(
            "Mit den Pfeiltasten die gewünschte Position wählen, dann mit 'Enter' anzeigen. " &
            "Mit 'ESC' oder 'F7'  abbrechen.")
                    Me.Refresh()
                End If
            End If

        Catch EX As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs a search on every text change. Empty or whitespace input, or a lone "#", does nothing.
    ''' A leading "#" is stripped and sets SUCH_IST_GENRE, so "#abc" searches "abc" with the flag
    ''' True, while "abc" searches with it False. FIANZ is then rebound to the filtered dvPOS in
    ''' place of dtPOS.
    ''' </summary>
    Private Sub SUPOS_TextChanged(sender As Object, e As EventArgs) Handles SUPOS.TextChanged
        Dim SUCH As String
        Dim SUCH_IST_GENRE As Boolean

        ' suche
        SUCH = iBSStr(SUPOS.Text).Trim
        SUCH_IST_GENRE = True
        If SUCH = "" Then
            Exit Sub
        End If

        ' Region "Suchtext analysieren"
        If SUCH.Substring(0, 1) = "#" Then
            Dim L As Integer = SUCH.Length
            If L = 1 Then Exit Sub
            SUCH_IST_GENRE = True
            SUCH = SUCH.Substring(1, L - 1)
        Else
            SUCH_IST_GENRE = False
        End If
        Call SUCHEN(dvPOS, SUCH, SUCH_IST_GENRE)
        FIANZ.DataSource = dvPOS
    End Sub

    ''' <summary>
    ''' Adds the entered value to SUPOS's item list when no existing item matches it exactly,
    ''' case-sensitive, which keeps a history without duplicates. Nothing happens while StartMerker
    ''' is set.
    ''' </summary>
    Private Sub SUPOS_Leave(sender As Object, e As EventArgs) Handles SUPOS.Leave
        Dim WertC As String
        If StartMerker Then Exit Sub
        WertC = SUPOS.Value
        ' vorhanden?
        Dim gefunden As Boolean = False
        For i As Integer = 0 To SUPOS.Items.Count - 1
            If SUPOS.Items.All(i).ToString = WertC Then
                gefunden = True
                Exit For
            End If
        Next

        If Not gefunden Then
            SUPOS.Items.Add(WertC)
        End If
    End Sub

    ''' <summary>
    ''' Acts only while search mode is open and a hit row is active. It closes search mode and jumps
    ''' to that row's OZ_ using the same sequence as the Enter path.
    ''' </summary>
    Private Sub FIANZ_Click(sender As Object, e As MouseEventArgs) Handles FIANZ.Click
        If StartMerker = True Or SUPOS.Visible = False Then Exit Sub
        If FIANZ.ActiveRow Is Nothing Then Exit Sub
        SUPOS.Visible = False
        SUPOS.Value = ""
        OZANZ.Show()
        FIANZ.Hide()

        Try
            OZAktuell = iBSStr(FIANZ.ActiveRow.Cells("OZ_").Value)
        Catch ex As Exception
            Exit Sub
        End Try
        For Each einZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            einZeile.Activated = False : einZeile.Selected = False
        Next

        For Each GR As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            If L_HOLE_OZ(GR) = True Then
                Exit For
            End If
        Next

        L_ANZ_OZ(OZAktuell)

    End Sub

    Private Sub FIANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles FIANZ.KeyDown

        ' Handles keys only while the search is open, because FIANZ is also visible outside search
        ' mode.
        If SUPOS.Visible = False Then Exit Sub

        Dim mitEnter As Boolean = False
        Select Case e.KeyValue
            Case Keys.Delete, Keys.Down, Keys.Right, Keys.Left, Keys.PageDown, Keys.Home
                ' Navigate in listbox
            Case Keys.Return, Keys.Tab
                mitEnter = True

            Case Keys.Escape
                SUPOS.Visible = False
                SUPOS.Value = ""
                OZANZ.Show()
                FIANZ.Hide()
                Exit Sub
            Case Keys.F7
                SUPOS.Visible = False
                SUPOS.Value = ""
                OZANZ.Show()
                FIANZ.Hide()
                Exit Sub
            Case Keys.F6
        End Select
        ' Unlike SUPOS_KeyDown, Enter here uses the active hit row whatever the number of hits.
        If FIANZ.ActiveRow Is Nothing Then Exit Sub
        ' mit Enter bestaetigt
        If mitEnter Then
            SUPOS.Visible = False
            SUPOS.Value = ""
            OZANZ.Show()
            FIANZ.Hide()
            Try
                OZAktuell = iBSStr(FIANZ.ActiveRow.Cells("OZ_").Value)
            Catch ex As Exception
                Exit Sub
            End Try

            For Each einZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                einZeile.Activated = False : einZeile.Selected = False
            Next

            For Each GR As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                If L_HOLE_OZ(GR) = True Then
                    Exit For
                End If
            Next
            L_ANZ_OZ(OZAktuell)

        End If


    End Sub


End Class
