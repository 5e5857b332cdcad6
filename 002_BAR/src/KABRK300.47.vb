' Event handlers for the KABRK300 form's buttons, menu entries and description editor. Messages
' are built in the shared ASKText through PutItemID, using text slots T0 to T5, button slots B0 to
' B5 and a one-character BI marker ("I", "!" or "?"). DollarStatus is set to 0 before each ASK
' call, and afterwards some handlers read it to learn which answer was chosen. Most menu entries
' open another form as a modal dialog while this form is disabled, then reload data with
' L_HOLE_KT, L_HOLE_BK, L_HOLE_TX or L_LESE_PR. The standard document circle is kept in BKR_STD,
' and RD_TEXT's content is mirrored into the grid RDANZ.
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' For types "A" and "W" only an OK message is shown, asking for manual entry of the number,
    ''' and nothing is created. For every other type, anlage_auto is set to True before L_ANL_RK is
    ''' called, and this handler never resets it.
    ''' </summary>
    Private Sub F3_Click(sender As System.Object, e As System.EventArgs) Handles F3.Click

        If DD_TYP.Value = "A" Or DD_TYP.Value = "W" Then
            ' ASKText is emptied and then every slot is written, including the empty ones, so the
            ' message carries exactly one text line and one OK button.
            ASKText = ""
            PutItemID(ASKText, "T0", "Bei Art 'Angebot' und 'Wartesaal' geben Sie die Nummer bitte manuell ein!")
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

            ' DollarStatus is zeroed before ASK so that any later read reflects only this
            ' message's answer.
            DollarStatus = 0
            ASK()

            Exit Sub

        End If

        anlage_auto = True
        L_ANL_RK()

    End Sub


    ''' <summary>
    ''' Routes through F3.PerformClick so that the "new" button shares F3's type check and creation
    ''' path instead of duplicating it.
    ''' </summary>
    Private Sub B_NEU_Click_1(sender As System.Object, e As System.EventArgs) Handles B_NEU.Click

        F3.PerformClick()

    End Sub

    ''' <summary>
    ''' Enter and Leave form a pair: B_FONT is visible and the active colours FARBE_AKT_V and
    ''' FARBE_AKT_H apply only while RD_TEXT has focus.
    ''' </summary>
    Private Sub RD_TEXT_Enter(sender As Object, e As System.EventArgs) Handles RD_TEXT.Enter
        B_FONT.Show()
        RD_TEXT.Appearance.ForeColor = FARBE_AKT_V
        RD_TEXT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Leistungsbeschreibung")
        Refresh()
    End Sub

    Private Sub RD_TEXT_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles RD_TEXT.KeyDown

        Select Case e.KeyValue
            Case 38 'hoch
            Case 40 'runter
            Case 39
            Case 37
            Case 34
            Case 36
            Case 127 '(Entf)
            Case 35
        End Select

    End Sub

    ''' <summary>
    ''' Hides the font button again and restores the display colours FARBE_ANZ_V and FARBE_ANZ_H
    ''' that Enter replaced.
    ''' </summary>
    Private Sub RD_TEXT_Leave(sender As Object, e As System.EventArgs) Handles RD_TEXT.Leave
        B_FONT.Hide()
        RD_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        RD_TEXT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Runs on every change, so each keystroke copies the whole text into the BEZ cell of RDANZ's
    ''' active row. Any exception is discarded, for example when there is no active row, and the
    ''' text is then not copied anywhere.
    ''' </summary>
    Private Sub RD_TEXT_ValueChanged(sender As System.Object, e As System.EventArgs) Handles RD_TEXT.ValueChanged
        Try
            RDANZ.ActiveRow.Cells("BEZ").Value = RD_TEXT.Value
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The caption names the size that this click applies and then advances, so sizes cycle 10, 12,
    ''' 8. Example: caption "Font 10" sets 10 pt and the caption becomes "Font 12". Any caption
    ''' other than the two tested values falls to the Else branch and applies 8 pt.
    ''' </summary>
    Private Sub B_FONT_Click(sender As System.Object, e As System.EventArgs) Handles B_FONT.Click
        If B_FONT.Text = "Font 10" Then
            RD_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            RD_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            RD_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If

    End Sub

    ''' <summary>
    ''' Both tests run independently. When KATALOG and PROJEKT are both filled, OZANZ ends up with
    ''' focus because it is focused last.
    ''' </summary>
    Private Sub tsm_NAV_Click(sender As System.Object, e As System.EventArgs) Handles tsm_NAV.Click
        If KATALOG.Value <> "" Then MAANZ.Focus()
        If PROJEKT.Value <> "" Then OZANZ.Focus()
    End Sub

    Private Sub tsm_TEXT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TEXT.Click
        RD_TEXT.Focus()
    End Sub

    ''' <summary>
    ''' Offers to make the document circle selected in DD_BKR the standard BKR_STD. This is only
    ''' allowed for type "R"; for every other type a hint is shown and the handler returns.
    ''' </summary>
    Private Sub tsm_STANDARD_Click(sender As System.Object, e As System.EventArgs) Handles tsm_STANDARD.Click
        ASKText = ""

        ' The empty branch for "R" just lets execution continue past the hint.
        If DD_TYP.Value = "R" Then
        Else
            PutItemID(ASKText, "T0", "Stellen Sie bitte zuerst einen Belegkreis für Rechnungen ein!")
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

            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()

            Exit Sub
        End If

        Dim RNR As Integer = 0
        Dim KND As Integer = 0
        Dim BKR_NR As Integer = 0

        ' Execution only reaches this point for type "R", so this test always passes here.
        If DD_TYP.Value = "R" Then
            ' DD_BKR's value has the form "customer.number", split at the dot. Example: "12.3"
            ' gives KND 12 and BKR_NR 3, and the prompt then shows '12.3'.
            Dim arrRne() As String = DD_BKR.Value.split("."c)
            KND = iBSInt(arrRne(0))
            BKR_NR = iBSInt(arrRne(1))
        End If

        PutItemID(ASKText, "T0", "Soll der Belegkreis: '" & KND & "." & BKR_NR & "'")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "als Standardbelegkreis festgelegt werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Momentaner Standardbelegkreis :'" & BKR_STD & "'.")
        PutItemID(ASKText, "T5", "")


        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")

        PutItemID(ASKText, "BI", "?")

        DollarStatus = 0
        ASK()

        ' A DollarStatus of 2 after this two-button prompt leaves BKR_STD unchanged; any other
        ' result stores the new standard.
        If DollarStatus = 2 Then Exit Sub

        ' BKR_STD is rebuilt from the two Integer values rather than copied from DD_BKR's text.
        BKR_STD = KND & "." & BKR_NR

    End Sub

    ''' <summary>
    ''' Only reports which circle counts as the copy source given the item's Checked state after the
    ''' click. Checked means the current circle; unchecked means BKR_STD, whose value is shown in
    ''' brackets. No value is changed here.
    ''' </summary>
    Private Sub tsm_AKTBKR_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AKTBKR.Click

        If tsm_AKTBKR.Checked Then
            ASKText = ""

            PutItemID(ASKText, "T0", "Der Standarbelegkreis zum Kopieren ist der aktuelle Belegkreis!")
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

            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()
        Else
            ASKText = ""

            PutItemID(ASKText, "T0", "Der Standarbelegkreis zum Kopieren ist der von Ihnen festgelegte Belegkreis! [" & BKR_STD & "]")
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

            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()

        End If

    End Sub


    ''' <summary>
    ''' Pattern shared by the dialog launchers below: wait cursor, modal ShowDialog with this form
    ''' disabled, errors reported through GL.Fehlermeldung, and Finally re-enabling the form even
    ''' when Catch exits. Here L_HOLE_KT reloads only when the dialog ended without an exception.
    ''' </summary>
    Private Sub tsm_KASKT015_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KASKT015.Click
        Cursor.Current = Cursors.WaitCursor
        Dim KASKT015 As New KASKT015
        KASKT015.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KASKT015.ShowDialog()
            KASKT015.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_HOLE_KT()
    End Sub

    ''' <summary>
    ''' Same modal pattern, but nothing is reloaded afterwards.
    ''' </summary>
    Private Sub tsm_KASMA020_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KASMA020.Click
        Cursor.Current = Cursors.WaitCursor
        Dim KASMA020 As New KASMA020
        KASMA020.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KASMA020.ShowDialog()
            KASMA020.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' If VerboteneVarianten contains "002", PASUCH opens modally and DollarStatus is reset
    ''' afterwards. Otherwise GL.GLADRESSEN opens modeless with a taskbar entry; this form stays
    ''' enabled, and the window is not disposed here.
    ''' </summary>
    Private Sub tsm_GLADRESSEN_Click(sender As System.Object, e As System.EventArgs) Handles tsm_GLADRESSEN.Click

        If VerboteneVarianten.IndexOf("002") >= 0 Then
            Cursor.Current = Cursors.WaitCursor
            Dim PASUCH As New PASUCH
            PASUCH.ShowInTaskbar = False
            Try
                Me.Enabled = False
                PASUCH.ShowDialog()
                PASUCH.Dispose()
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
            DollarStatus = 0
        Else
            Cursor.Current = Cursors.WaitCursor
            Dim GLADRESSEN As New GL.GLADRESSEN
            GLADRESSEN.ShowInTaskbar = True
            Try
                GLADRESSEN.Show()
                GLADRESSEN.Activate()
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
            End Try
        End If

    End Sub

    ''' <summary>
    ''' After the dialog, the project is reloaded from the PROJEKT column of dtKABRKO's first row.
    ''' This runs even after an exception, because this Catch does not exit, and it needs dtKABRKO
    ''' to hold at least one row.
    ''' </summary>
    Private Sub tsm_KABPR111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABPR111.Click
        Cursor.Current = Cursors.WaitCursor
        Dim KABPR111 As New KABPR111
        KABPR111.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABPR111.ShowDialog()
            KABPR111.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Enabled = True
        End Try

        L_LESE_PR(iBSStr(dtKABRKO.Rows(0).Item("PROJEKT")).Trim)

    End Sub

    ''' <summary>
    ''' Same modal pattern; the KABPO113 dialog is held in a variable named KABPR113, and nothing is
    ''' reloaded.
    ''' </summary>
    Private Sub tsm_KABPO113_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABPO113.Click
        Cursor.Current = Cursors.WaitCursor
        Dim KABPR113 As New KABPO113
        KABPR113.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABPR113.ShowDialog()
            KABPR113.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Same modal pattern, with no reload afterwards.
    ''' </summary>
    Private Sub tsm_KABME310_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABME310.Click
        Cursor.Current = Cursors.WaitCursor
        Dim KABME310 As New KABME310
        KABME310.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABME310.ShowDialog()
            KABME310.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' After the dialog closes, the currency hint is shown regardless of whether the dialog
    ''' succeeded or failed.
    ''' </summary>
    Private Sub tsm_KASFT001_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KASFT001.Click
        Cursor.Current = Cursors.WaitCursor
        Dim KASFT001 As New KASFT001
        KASFT001.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KASFT001.ShowDialog()
            KASFT001.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Enabled = True
        End Try

        ' The message tells the user to page to another invoice and back, because this handler
        ' does not refresh the displayed currency itself.
        ASKText = ""

        PutItemID(ASKText, "T0", "Wenn Sie die 'Währungseinheit' geändert haben, bitte zur Aktualisierung eine Rechnung... vor und zurückblättern!")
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

        PutItemID(ASKText, "BI", "!")

        DollarStatus = 0
        ASK()
    End Sub

    ''' <summary>
    ''' AppVar.FIRMA is saved before the dialog and restored afterwards, so a company change made
    ''' inside KASBK008 does not carry over. The restore and L_HOLE_BK only run when no exception
    ''' occurred, since Catch exits first.
    ''' </summary>
    Private Sub tsm_KASBK008_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KASBK008.Click
        Cursor.Current = Cursors.WaitCursor
        Dim Firma As Integer = AppVar.FIRMA
        Dim KASBK008 As New KASBK008
        KASBK008.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KASBK008.ShowDialog()
            KASBK008.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        AppVar.FIRMA = Firma
        L_HOLE_BK()
    End Sub

    ''' <summary>
    ''' On success, texts are reloaded with L_HOLE_TX and focus returns to H_RNR; an exception skips
    ''' both.
    ''' </summary>
    Private Sub tsm_KASTX009_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KASTX009.Click
        Dim KASTX009 As New KASTX009
        KASTX009.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KASTX009.ShowDialog()
            KASTX009.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_HOLE_TX()
        H_RNR.Focus()
    End Sub

    ''' <summary>
    ''' DollarStatus is not reset before the dialog, so the check below sees whatever value the
    ''' dialog or earlier code left; a negative value skips refocusing H_RNR.
    ''' </summary>
    Private Sub tsm_KASGW006_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KASGW006.Click
        Dim KASGW006 As New KASGW006
        KASGW006.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KASGW006.ShowDialog()
            KASGW006.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Enabled = True
        End Try

        If DollarStatus < 0 Then Exit Sub
        H_RNR.Focus()
    End Sub

    ''' <summary>
    ''' Same as the KASGW006 handler: a negative DollarStatus after the dialog leaves focus where it
    ''' is, and otherwise H_RNR gets focus.
    ''' </summary>
    Private Sub tsm_KASKA010_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KASKA010.Click
        Dim KASKA010 As New KASKA010
        KASKA010.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KASKA010.ShowDialog()
            KASKA010.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Enabled = True
        End Try

        If DollarStatus < 0 Then Exit Sub
        H_RNR.Focus()
    End Sub

End Class
