' Code for the KABTK215 form: it looks up a position typed into OZ_DROZ within the OZANZ grid,
' handles the target price and note fields that are saved through F8, lets the user pick the
' form's background colour, and handles the option menu entries and the buttons that open other
' forms. Several handlers share state. StartMerker is set while a search runs, and L_AUFRUF
' returns at once while it is set. DollarStatus carries a result, for example -1 from L_FARBE when
' the colour dialog is cancelled. Messages are built into ASKText with PutItemID and then shown by
' ASK. LEPO is the current position: it is handed to the called forms through POSUCH_OZ and shown
' again once they close.
Imports GL.GLModule
Imports GL.UFModule

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Enter starts the search. Up and down arrows keep the focus in the search field. The other
    ''' listed keys do nothing here apart from clearing ASKText.
    ''' </summary>
    Private Sub OZ_DROZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZ_DROZ.KeyDown
        ASKText = ""
        Select Case e.KeyValue
            Case 38 'Pfeil hoch
                OZ_DROZ.Focus()
                ' Marking the key as handled stops the control from processing the arrow any
                ' further.
                e.Handled = True
            Case 40 'Pfeil unten
                OZ_DROZ.Focus()
                e.Handled = True
            Case 39 'Pfeil rechts
            Case 37 'Pfeil links
            Case 33 'bild auf
            Case 36 'pos1
            Case 35 'ende
            Case 13 'cr
                If OZ_DROZ.Value = "" Then
                    ASKText = ""
                    ' T0 holds the message text and B0 the caption OK. The remaining T and B slots
                    ' are set empty, and DollarStatus is reset before ASK shows the message.
                    PutItemID(ASKText, "T0", "Sie haben keine Positionsnummer eingegeben!")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    Call ASK()
                    Exit Sub
                End If
                Dim ROW As Integer = 0
                Dim AKT_POS As String = ""
                ' Entered commas become dots so they match the grid text, for example "1,2" is
                ' searched as "1.2".
                OZ_DROZ.Value = Replace(OZ_DROZ.Value, ",", ".")
                StartMerker = True
                ' Any cell edit still open in the grid is ended before the active row is moved.
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                Dim II As Integer
                ' The search starts at the row after the current active row and steps through HITS
                ' + 1 rows. Pressing Enter again therefore moves on to the next match rather than
                ' finding the same row again.
                For II = 0 To HITS
                    OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRowByVisiblePosition, False, False)
                    AKT_POS = Trim(iBSStr(OZANZ.ActiveRow.Cells("TX").Value))
                    ' This is a substring test, not an exact comparison: "1.2" is found inside
                    ' both "01.2.3" and "1.20", and the first of these rows that is reached wins.
                    ROW = iBSStr(Trim(AKT_POS).IndexOf(Trim(OZ_DROZ.Value)))
                    If ROW >= 0 Then
                        StartMerker = False
                        With OZANZ.ActiveRow
                            .Activated = True
                            ' StartMerker is cleared first, so the display of the found position
                            ' is not blocked by the running search.
                            Call L_ANZ_OZ(iBSStr(.Cells("OZ").Value))
                        End With
                        Exit Sub
                    End If
                Next II
                ' No row within the scanned range contains the entered text.
                ASKText = ""
                PutItemID(ASKText, "T0", "Position '" & OZ_DROZ.Value & "' nicht gefunden!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                Call ASK()
                StartMerker = False
        End Select
    End Sub

    Private Sub EP_ZIEL_Enter(sender As Object, e As EventArgs) Handles EP_ZIEL.Enter
        AKT_FELD = "EP_ZIEL"
        ' While the field has the focus it is drawn in the active colours, and Leave sets it back
        ' to the FARBE_HIR colours.
        EP_ZIEL.Appearance.ForeColor = FARBE_AKT_V
        EP_ZIEL.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Festpreis/Ziel-EP dieser Position. Speichern mit F8!")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down arrow, Tab and Enter all save through the F8 button, and up arrow calls L_AUF_MIT
    ''' instead.
    ''' </summary>
    Private Sub EP_ZIEL_KeyDown(sender As Object, e As KeyEventArgs) Handles EP_ZIEL.KeyDown
        Select Case e.KeyValue
            Case 38 'Pfeil hoch
                L_AUF_MIT()
            Case 40 'Pfeil unten
                F8.PerformClick()
            Case 39 'Pfeil rechts
            Case 37 'Pfeil links
            Case 34 'bild ab
            Case 36 'pos1
            Case 9 'Tabulator
                F8.PerformClick()
            Case 13 'Enter
                F8.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    Private Sub EP_ZIEL_Leave(sender As Object, e As EventArgs) Handles EP_ZIEL.Leave
        ' An empty value returns here, so the formatting below is skipped and so is the reset of
        ' the colours and the status text.
        If EP_ZIEL.Value = "" Then Exit Sub
        ' Formatting uses the current culture; under a German culture 1234.5 becomes "1.234,50".
        EP_ZIEL.Value = iBSDec(EP_ZIEL.Value).ToString("###,###,##0.00")
        ' A zero amount is shown as an empty field. The comparison only matches where the culture
        ' writes "0,00".
        If EP_ZIEL.Value = "0,00" Then EP_ZIEL.Value = ""
        EP_ZIEL.Appearance.ForeColor = FARBE_HIR_V
        EP_ZIEL.Appearance.BackColor = FARBE_HIR_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub NOTIZ_Enter(sender As Object, e As EventArgs) Handles NOTIZ.Enter
        AKT_FELD = "NOTIZ"
        iBS_SetStatusText("Notiz der Position. Speichern mit F8!")
        Me.Refresh()
    End Sub

    Private Sub NOTIZ_KeyDown(sender As Object, e As KeyEventArgs) Handles NOTIZ.KeyDown
        ' Only Tab saves here, through F8, and Enter is left to the note field.
        Select Case e.KeyValue
            Case 38 'Pfeil hoch
            Case 40 'Pfeil unten
            Case 39 'Pfeil rechts
            Case 37 'Pfeil links
            Case 34 'bild ab
            Case 36 'pos1
            Case 9 'Tabulator
                F8.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    Private Sub NOTIZ_Leave(sender As Object, e As EventArgs) Handles NOTIZ.Leave
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub tsm_FARBE_TK215_Click(sender As Object, e As EventArgs) Handles tsm_FARBE_TK215.Click
        ' The current colour is copied into locals so that cancelling the dialog leaves TK215_HR,
        ' TK215_HG and TK215_HB unchanged.
        Dim _r As Integer = TK215_HR
        Dim _g As Integer = TK215_HG
        Dim _b As Integer = TK215_HB
        L_FARBE(_r, _g, _b)
        If DollarStatus < 0 Then Exit Sub
        TK215_HR = _r
        TK215_HG = _g
        TK215_HB = _b
        ' The form colour is always set fully opaque, whatever alpha value was chosen.
        Me.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub

    ''' <summary>
    ''' Opens the colour dialog preset to the given RGB values and writes the chosen colour back
    ''' through the ByRef arguments. It reads the colour components by parsing the text from
    ''' Color.ToString, and sets DollarStatus to -1 on cancel or 0 otherwise.
    ''' </summary>
    Public Sub L_FARBE(ByRef _r As Integer, ByRef _g As Integer, ByRef _b As Integer)
        DollarStatus = 0
        Dim AKT_FARBE As String = ""
        Dim _A As Integer = 255
        ColorDialog.Color = Color.FromArgb(255, _r, _g, _b)
        If ColorDialog.ShowDialog() = DialogResult.Cancel Then
            DollarStatus = -1
            Exit Sub
        End If
        Dim FARBE_TEXT As String = ColorDialog.Color.ToString
        _A = FARBE_TEXT.IndexOf("A=")
        ' A named colour prints as "Color [Red]" with no "A=". Only the sixteen names below are
        ' mapped, and any other name leaves the passed-in values unchanged.
        If _A = -1 Then
            _A = 255
            If FARBE_TEXT = "Color [Red]" Then : _r = 255 : _g = 0 : _b = 0
            ElseIf FARBE_TEXT = "Color [Yellow]" Then : _r = 255 : _g = 255 : _b = 0
            ElseIf FARBE_TEXT = "Color [Aqua]" Then : _r = 0 : _g = 255 : _b = 255
            ElseIf FARBE_TEXT = "Color [Fuchsia]" Then : _r = 255 : _g = 0 : _b = 255
            ElseIf FARBE_TEXT = "Color [Lime]" Then : _r = 0 : _g = 255 : _b = 0
            ElseIf FARBE_TEXT = "Color [Green]" Then : _r = 0 : _g = 128 : _b = 0
            ElseIf FARBE_TEXT = "Color [Teal]" Then : _r = 0 : _g = 128 : _b = 128
            ElseIf FARBE_TEXT = "Color [Maroon]" Then : _r = 128 : _g = 0 : _b = 0
            ElseIf FARBE_TEXT = "Color [Blue]" Then : _r = 0 : _g = 0 : _b = 255
            ElseIf FARBE_TEXT = "Color [Purple]" Then : _r = 128 : _g = 0 : _b = 128
            ElseIf FARBE_TEXT = "Color [Navy]" Then : _r = 0 : _g = 0 : _b = 128
            ElseIf FARBE_TEXT = "Color [Black]" Then : _r = 0 : _g = 0 : _b = 0
            ElseIf FARBE_TEXT = "Color [Olive]" Then : _r = 128 : _g = 128 : _b = 0
            ElseIf FARBE_TEXT = "Color [Gray]" Then : _r = 128 : _g = 128 : _b = 128
            ElseIf FARBE_TEXT = "Color [Silver]" Then : _r = 192 : _g = 192 : _b = 192
            ElseIf FARBE_TEXT = "Color [White]" Then : _r = 255 : _g = 255 : _b = 255
            End If
        Else
            ' An unnamed colour prints as "Color [A=255, R=128, G=64, B=200]". Each value is read
            ' as the three characters after its "A=", "R=" or "G=" tag.
            AKT_FARBE = FARBE_TEXT.Substring(_A + 2, 3)
            _A = CInt(AKT_FARBE)

            _r = FARBE_TEXT.IndexOf("R=")
            AKT_FARBE = FARBE_TEXT.Substring(_r + 2, 3)
            _r = CInt(AKT_FARBE)

            _g = FARBE_TEXT.IndexOf("G=")
            AKT_FARBE = FARBE_TEXT.Substring(_g + 2, 3)
            _g = CInt(AKT_FARBE)

            _b = FARBE_TEXT.IndexOf("B=")
            ' The blue value is the last one, so fewer characters may follow it. With "B=5]" only
            ' two characters remain, Substring(…, 3) throws, and the catch takes "5]". Trim then
            ' removes the bracket, which gives 5.
            Try
                AKT_FARBE = FARBE_TEXT.Substring(_b + 2, 3)
            Catch ex As Exception
                AKT_FARBE = FARBE_TEXT.Substring(_b + 2, 2)
            Finally
            End Try
            _b = CInt(AKT_FARBE.Trim("]"c))
        End If
    End Sub

    Private Sub tsm_STUSU_Click(sender As Object, e As EventArgs) Handles tsm_STUSU.Click
        ' Clicking an item closes the menu, so the options drop-down is opened again to let
        ' further options be set at once.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_PFTA_Click(sender As Object, e As EventArgs) Handles tsm_PFTA.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_SA_Click(sender As Object, e As EventArgs) Handles tsm_SA.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_WIEVOR_Click(sender As Object, e As EventArgs) Handles tsm_WIEVOR.Click
        ' The WieVorPosition control is shown only while this option is checked.
        If tsm_WIEVOR.Checked = True Then
            Me.WieVorPosition.Visible = True
        Else
            Me.WieVorPosition.Visible = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_TLSUM_Click(sender As Object, e As EventArgs) Handles tsm_TLSUM.Click
        tsm_OPTIONEN.ShowDropDown()
        ' The value lists of TLEIN are cleared before L_ANZ_TL rebuilds the display for LEPO.
        TLEIN.DisplayLayout.ValueLists.Clear()
        Call L_ANZ_TL(LEPO)
    End Sub

    Private Sub tsm_TLSUM_N_Click(sender As Object, e As EventArgs) Handles tsm_TLSUM_N.Click
        ' N and B work as a pair in which exactly one is selected. If the clicked item reads
        ' unchecked here, it is checked again and the menus reopen without reloading, so a click
        ' cannot leave it cleared.
        If tsm_TLSUM_N.Checked = True Then
        Else
            tsm_TLSUM_N.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLSUM.ShowDropDown()
            Exit Sub
        End If
        tsm_TLSUM_B.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_TLSUM.ShowDropDown()
        ' The data source is cleared so that L_ANZ_TL binds TLEIN afresh in the newly selected
        ' mode.
        TLEIN.DataSource = Nothing
        Call L_ANZ_TL(LEPO)
    End Sub

    Private Sub tsm_TLSUM_B_Click(sender As Object, e As EventArgs) Handles tsm_TLSUM_B.Click
        If tsm_TLSUM_B.Checked = True Then
        Else
            tsm_TLSUM_B.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLSUM.ShowDropDown()
            Exit Sub
        End If
        tsm_TLSUM_N.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_TLSUM.ShowDropDown()
        TLEIN.DataSource = Nothing
        Call L_ANZ_TL(LEPO)
    End Sub

    Private Sub KABTK215_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            OZANZ.Rows.ExpandAll(True)
            tsb_EXPAND.CheckState = CheckState.Checked
            ' The icon shows back_16 for 100 ms before it settles on up_16 or down_16. Refresh is
            ' needed after each change because Sleep blocks the UI thread and the image would
            ' otherwise never be painted.
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        Else
            OZANZ.Rows.CollapseAll(True)
            tsb_EXPAND.CheckState = CheckState.Unchecked
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
        End If
    End Sub

    Private Sub tsm_KABKO113_Click(sender As Object, e As EventArgs) Handles tsm_KABKO113.Click
        L_AUFRUF("KABKO113")
    End Sub

    Private Sub tsm_KABUP113_Click(sender As Object, e As EventArgs) Handles tsm_KABUP113.Click
        L_AUFRUF("KABUP113")
    End Sub

    Private Sub tsm_KABGL113_Click(sender As Object, e As EventArgs) Handles tsm_KABGL113.Click
        L_AUFRUF("KABGL113")
    End Sub

    Private Sub tsm_KABSA113_Click(sender As Object, e As EventArgs) Handles tsm_KABSA113.Click
        L_AUFRUF("KABSA113")
    End Sub

    Private Sub tsm_KAL113_Click(sender As Object, e As EventArgs) Handles tsm_KAL113.Click
        L_AUFRUF("KAL113")
    End Sub

    Private Sub tsm_POSUCH1_Click(sender As Object, e As EventArgs) Handles tsm_POSUCH1.Click
        ' Hands the click on to tsm_POSUCH, so both menu entries behave the same.
        tsm_POSUCH.PerformClick()
    End Sub

    Private Sub tsm_KABKA215_Click(sender As Object, e As EventArgs) Handles tsm_KABKA215.Click
        L_AUFRUF("KABKA215")
    End Sub

    ''' <summary>
    ''' Opens the form named by _art as a modal dialog, then reloads the position data and shows
    ''' position LEPO again.
    ''' </summary>
    Private Sub L_AUFRUF(_art As String)
        ' Returns at once while a position search is in progress.
        If StartMerker = True Then Exit Sub
        DollarStatus = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The current position is passed on to the called form through POSUCH_OZ.
        POSUCH_OZ = LEPO
        Try
            ' The blank form is replaced by the form instance that matches _art.
            Dim KABUP As New System.Windows.Forms.Form
            If _art = "KABKO113" Then
                KABUP = KABKO113
            ElseIf _art = "KABUP113" Then
                KABUP = KABUP113
            ElseIf _art = "KABUP113" Then
                KABUP = KABEU111
            ElseIf _art = "KABGL113" Then
                KABUP = KABGL113
            ElseIf _art = "KABSA113" Then
                KABUP = KABSA113
            ElseIf _art = "KABKA215" Then
                KABUP = KABKA215
            ElseIf _art = "KAL113" Then
                KABUP = KAL113
            End If
            Try
                ' This form stays disabled while the dialog is open, and Finally enables it again
                ' even if showing the dialog fails.
                Me.Enabled = False
                KABUP.AutoScroll = True
                KABUP.ShowInTaskbar = False
                KABUP.ShowDialog()
                KABUP.Dispose()
            Catch ex As Exception
                ' On an error the failure is reported through GL.Fehlermeldung and the sub
                ' returns, so the reload below is skipped.
                Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        Catch ex As Exception
        Finally
        End Try
        ' The reload runs only after a dialog has closed without an exception.
        Call L_HOLE_PS()
        Call L_OZ_TREE()
        Call L_ANZ_OZ(LEPO)
    End Sub
End Class
