' Event handlers for a data-entry form: option-menu toggles, an RTF editing dialog, a group of
' input fields, helper windows, a title-bar clock and hover styling for the F-key buttons. The
' four fields TEXT_03, KSTR, GEWERK_NR and WE are linked by their KeyDown handlers into a chain
' that Up and Down/Enter walk in both directions, and WE hands on to CB_M03. Each Enter handler
' first checks the shared level ebene: above 2 it does nothing, and at 1 it moves to 2 and calls
' L_SCHALTEN. It then records AKT_FELD, applies the active colours and sets a status hint, while
' each Leave handler normalises the value and restores the display colours. The RTF editor and
' this form share two values: VerbindungsOffizier carries the text out and back, and DollarStatus
' decides whether the result is taken.
Imports System.Data.SqlClient
Imports GL


Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Makes tsm_BT1X_10 one of a group with _01, _02 and _05. If the item reports unchecked, it is
    ''' checked again and the handler stops, so a click never leaves it cleared. Otherwise the other
    ''' three are unchecked. The Options menu and then its BT1X submenu are reopened, in that order,
    ''' so the menu stays visible after the click.
    ''' </summary>
    Private Sub tsm_BT1X_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BT1X_10.Click
        If tsm_BT1X_10.Checked = False Then
            tsm_BT1X_10.Checked = True
            Exit Sub
        End If

        tsm_BT1X_01.Checked = False
        tsm_BT1X_02.Checked = False
        tsm_BT1X_05.Checked = False

        tsm_OPTIONEN.ShowDropDown()

        tsm_BT1X.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Sets AcceptsTab on all three text editors to match the menu check, so Tab is taken as input
    ''' by them rather than moving focus. The Options menu is then reopened.
    ''' </summary>
    Private Sub tsm_TAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TAB.Click
        If tsm_TAB.Checked = True Then
            TEXT_01.AcceptsTab = True
            TEXT_08.AcceptsTab = True
            RD_TEXT.AcceptsTab = True
        Else
            TEXT_01.AcceptsTab = False
            TEXT_08.AcceptsTab = False
            RD_TEXT.AcceptsTab = False
        End If

        tsm_OPTIONEN.ShowDropDown()
    End Sub


    Private Sub tsm_RTF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_RTF.Click
        B_RTF.PerformClick()
    End Sub


    ''' <summary>
    ''' Opens the RTF editor KABLT113 modally and passes the content of RichTextBox to it through
    ''' VerbindungsOffizier. The same level gate as the field Enter handlers runs first.
    ''' </summary>
    Private Sub B_RTF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_RTF.Click
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        Cursor.Current = Cursors.WaitCursor

        Dim F As New KABLT113
        F.ShowInTaskbar = False

        ' Must be set before ShowDialog, because the dialog reads its starting text from this
        ' shared value.
        VerbindungsOffizier = RichTextBox.Rtf

        Try
            ' The form is disabled while the dialog is open. Finally enables it again even when
            ' the dialog throws, and errors are passed to GL.Fehlermeldung instead of being
            ' rethrown.
            Me.Enabled = False
            F.ShowDialog()
            F.Dispose()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim nFehler As New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Enabled = True
        End Try

        ' The edited text is taken back only when DollarStatus equals 123 once the dialog has
        ' closed. In that case RichTextBox gets the returned RTF, TEXT_01 gets its plain text and
        ' focus moves to TEXT_08; for any other value the box keeps its old content.
        If DollarStatus = 123 Then
            RichTextBox.Rtf = VerbindungsOffizier
            TEXT_01.Value = RichTextBox.Text
            TEXT_08.Focus()
        End If

        ' Cleared in every case, so a later dialog never starts with stale text.
        VerbindungsOffizier = ""
    End Sub

    Private Sub TEXT_03_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_03.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "TEXT_03"

        MBANZ.Show()
        ' The lookup grid fills the right pane of the splitter, e.g. a width of 1000 with
        ' SplitterDistance 600 gives 400.
        MBANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance

        TEXT_03.Appearance.ForeColor = FARBE_AKT_V
        TEXT_03.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Zusatztext (=Betrefftext 3)")
        Me.Refresh()

        ' Runs after the active colours are set, so when tsm_WIF_TX3 is checked WIFFarbe replaces
        ' the highlight background.
        If tsm_WIF_TX3.Checked Then TEXT_03.Appearance.BackColor = WIFFarbe

        L_GRID_EA()
    End Sub

    Private Sub TEXT_03_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_03.KeyDown
        ' Up goes to NACHLASS and Down to F8, but only while tsm_BT1X is checked. Tab and Enter
        ' both go on to KSTR. Key 127 triggers F7, and keys listed without a statement do nothing
        ' here.
        Select Case e.KeyValue
            Case 38 '"Pfeiltaste nach oben"
                If tsm_BT1X.Checked Then NACHLASS.Focus()
            Case 40 '"Pfeiltaste nach unten"
                If tsm_BT1X.Checked Then F8.Focus()
            Case 39 'Pfeiltaste nach rechts
            Case 37 'Pfeiltaste nach links
            Case 34 'Page Down
            Case 36 'HOME
            Case 9 'Tab
                KSTR.Focus()
            Case 13 '"Eingabetaste"
                KSTR.Focus()
            Case 127 ' L oeschen
                F7.PerformClick()
            Case 35 'Ende
        End Select
    End Sub

    Private Sub TEXT_03_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_03.Leave
        If ebene > 2 Then Exit Sub

        TEXT_03.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_03.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        If tsm_WIF_TX3.Checked Then TEXT_03.Appearance.BackColor = WIFFarbe

        ' Treats the entry as a code from the MBANZ grid. The first row whose trimmed OZ equals
        ' the trimmed, upper-cased input replaces the entry with that row's BZ. Only the input is
        ' upper-cased, so " ab " matches OZ "AB" but not "ab". A row whose assignment throws is
        ' skipped. If nothing matches, the typed text is kept.
        If iBSStr(TEXT_03.Value).Trim <> "" Then
            Dim Element As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each Element In MBANZ.Rows
                If iBSStr(Element.Cells("OZ").Value).Trim = iBSStr(TEXT_03.Value).Trim.ToUpper Then
                    Try
                        TEXT_03.Value = Element.Cells("BZ").Value
                    Catch ex As Exception
                        Continue For
                    End Try
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub KSTR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KSTR.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KSTR"

        KSTR.Appearance.ForeColor = FARBE_AKT_V
        KSTR.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kostenträger (0,1,2....1234567890) für die automatischer Verbuchung")
        Me.Refresh()
    End Sub

    Private Sub KSTR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KSTR.KeyDown
        ' Up goes back to TEXT_03, and Down or Enter goes on to GEWERK_NR.
        Select Case e.KeyValue
            Case 38 '"Pfeiltaste nach oben"
                TEXT_03.Focus()
            Case 40 '"Pfeiltaste nach unten"
                GEWERK_NR.Focus()
            Case 39 'Pfeiltaste nach rechts
            Case 37 'Pfeiltaste nach links
            Case 34 'Page Down
            Case 36 'HOME
            Case 127 ' L oeschen
                F7.PerformClick()
            Case 35 'Ende
            Case 13 '"Eingabetaste"
                GEWERK_NR.Focus()
        End Select
    End Sub

    Private Sub KSTR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KSTR.Leave
        If ebene > 2 Then Exit Sub
        ' Rewrites the field as a plain integer with no group separators. The final 0 placeholder
        ' keeps a value of zero as "0" rather than an empty string.
        KSTR.Value = iBSInt(KSTR.Value).ToString("#########0")

        KSTR.Appearance.ForeColor = FARBE_ANZ_V
        KSTR.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub GEWERK_NR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GEWERK_NR.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "GEWERK_NR"

        ' Hides the other lookup grids so that only GWANZ is visible for this field. It is sized
        ' to the right splitter pane, and its height is 30 less than the top pane of SPLITTER_HOR.
        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        MWANZ.Hide()
        ZBANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()

        GWANZ.Show()

        GWANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        GWANZ.Height = SPLITTER_HOR.SplitterDistance - 30

        ' Fills the grid view by calling SUCHEN on dvFIGEW with an empty search string.
        SUCHEN(dvFIGEW, "", False)

        ' The row search runs only for a positive number, so an empty or zero field leaves the
        ' grid's active row as it was.
        If iBSInt(GEWERK_NR.Value) > 0 Then
            Dim Element As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each Element In GWANZ.Rows
                ' A match activates that row and ends the search; the colors and status text
                ' below are set in every case.
                If iBSInt(Element.Cells("NR").Value.ToString) = iBSInt(GEWERK_NR.Value) Then
                    Element.Activated = True
                    Exit For
                End If
            Next
        End If

        GEWERK_NR.Appearance.ForeColor = FARBE_AKT_V
        GEWERK_NR.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Gewerkenummer (0,1,2....999) für die automatischer Verbuchung")
        Me.Refresh()
    End Sub

    Private Sub GEWERK_NR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GEWERK_NR.KeyDown
        ' Up goes back to KSTR, and Down or Enter goes on to WE.
        Select Case e.KeyValue
            Case 38 '"Pfeiltaste nach oben"
                KSTR.Focus()
            Case 40 '"Pfeiltaste nach unten"
                WE.Focus()
            Case 39 'Pfeiltaste nach rechts
            Case 37 'Pfeiltaste nach links
            Case 34 'Page Down
            Case 36 'HOME
            Case 127 ' L oeschen
                F7.PerformClick()
            Case 35 'Ende
            Case 13 '"Eingabetaste"
                WE.Focus()
        End Select
    End Sub

    Private Sub GEWERK_NR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GEWERK_NR.Leave
        If ebene > 2 Then Exit Sub
        ' The "##0" format makes sure at least one digit is shown, so zero is stored as "0".
        GEWERK_NR.Value = iBSInt(GEWERK_NR.Value).ToString("##0")

        GEWERK_NR.Appearance.ForeColor = FARBE_ANZ_V
        GEWERK_NR.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub WE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles WE.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "WE"

        WE.Appearance.ForeColor = FARBE_AKT_V
        WE.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Währungseinheit, z.B. €, EUR, PLN...")
        Me.Refresh()
    End Sub

    Private Sub WE_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles WE.KeyDown
        ' Up goes back to GEWERK_NR, and Down or Enter leaves the chain for CB_M03.
        Select Case e.KeyValue
            Case 38 '"Pfeiltaste nach oben"
                GEWERK_NR.Focus()
            Case 40 '"Pfeiltaste nach unten"
                CB_M03.Focus()
            Case 39 'Pfeiltaste nach rechts
            Case 37 'Pfeiltaste nach links
            Case 34 'Page Down
            Case 36 'HOME
            Case 127 ' L oeschen
                F7.PerformClick()
            Case 35 'Ende
            Case 13 '"Eingabetaste"
                CB_M03.Focus()
        End Select
    End Sub

    Private Sub WE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles WE.Leave
        If ebene > 2 Then Exit Sub
        ' Only trims the currency text. No other check is made on it.
        WE.Value = iBSStr(WE.Value).Trim

        WE.Appearance.ForeColor = FARBE_ANZ_V
        WE.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Uses the same modal pattern as B_RTF_Click, with the form disabled until KADPP995 closes,
    ''' but nothing is read back afterwards.
    ''' </summary>
    Private Sub tsm_KADPP995_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KADPP995.Click
        Cursor.Current = Cursors.WaitCursor

        Dim F As New KADPP995
        F.ShowInTaskbar = False

        Try
            Me.Enabled = False
            F.ShowDialog()
            F.Dispose()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim nFehler As New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' BIS990 opens modeless and appears in the taskbar, so this form stays enabled and usable
    ''' while it is open.
    ''' </summary>
    Private Sub tsm_BIS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_BIS.Click
        Dim F As New BIS990
        F.ShowInTaskbar = True

        Try
            F.Show()
            F.Activate()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim nFehler As New GL.Fehlermeldung(st, ex, False)
        Finally
        End Try
    End Sub


    Private Sub UD_RD_TEXT_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_RD_TEXT.ValueChanged
        ' While StartMerker is True, changes to the value are ignored: no sound plays and the font
        ' is not changed.
        If StartMerker = True Then Exit Sub
        SOUND("tick", 0)
        ' A new regular font is built at the size shown in the up-down control, e.g. a value of 12
        ' gives 12-point text in RD_TEXT.
        RD_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", _
                                               Convert.ToSingle(UD_RD_TEXT.Value), _
                                               System.Drawing.FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Rebuilds the title on each tick as the base text, then the company code and name in
    ''' brackets, then the long date and time in brackets. Only the first five characters of the
    ''' long time string are kept, e.g. 14:05 from 14:05:33.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Text = Me_Text & _
                  " [" & AppVar.FIRMA & _
                  " " & AppVar.BEZ_FIRMA & _
                  "] [" & _
                  Date.Now.ToLongDateString & _
                  " / " & _
                  Date.Now.ToLongTimeString.Substring(0, 5) & _
                  "]"
    End Sub

    ''' <summary>
    ''' Every F-key button uses the same pair of handlers. On mouse enter it gets the FTAbs colour,
    ''' a new bold 8-point font of family FTAfx and the input focus, so hovering alone moves focus
    ''' to the button. On mouse leave the colour goes back to FTAbi and the font to the shared
    ''' FTAf0.
    ''' </summary>
    Private Sub F2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub
    Private Sub F3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub
    Private Sub F3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub
    Private Sub F4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F4.MouseEnter
        F4.ForeColor = FTAbs
        F4.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F4.Focus()
    End Sub
    Private Sub F4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F4.MouseLeave
        F4.ForeColor = FTAbi
        F4.Font = FTAf0
    End Sub
    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub
    Private Sub F6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F6.Focus()
    End Sub
    Private Sub F6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F11.Focus()
    End Sub
    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub
    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F12.Focus()
    End Sub
    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Closing through the menu goes entirely through L_ENDE.
    ''' </summary>
    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub


End Class
