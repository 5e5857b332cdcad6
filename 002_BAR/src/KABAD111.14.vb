' Form event handlers for the company's tax-key and payment-term dialogs, the letterhead file
' path, the date calendar and the XRechnung contact fields. The two menu handlers first read the
' current company's GLFIRMA row through daGLFIRMA into dtGLFIRMA, and open their modal dialog only
' when KZ_FIBU is not "E". After the dialog closes they call a reload routine and move focus. The
' field handlers share one pattern: Enter hides the seven ANZ lists, applies the active colors,
' shows a status hint and records the field in AKT_FELD; Leave restores the display colors and
' clears the hint. KeyDown moves focus along a fixed field order, and Monatskalender writes its
' date into whichever field AKT_FELD names.
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports System.Data.Odbc
Imports Infragistics.Win.Misc
Imports Infragistics.Shared
Imports GL
Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Lets the dialog open only when the company row does not carry KZ_FIBU "E"; a missing row or
    ''' any other value lets it through.
    ''' </summary>
    Private Sub tsm_FISteuerschluessel_Click(sender As Object, e As EventArgs) Handles tsm_FISteuerschluessel.Click
        ' The command is disposed when the Using block ends, so the dialog code below runs on its
        ' own without it.
        Using cmdValidate As New OdbcCommand


            Try
                cmdValidate.Parameters.Clear()
                cmdValidate.Connection = cnnPGMDBIBS
                ' The company number goes in as an ODBC positional parameter "?", never
                ' concatenated into the SQL text.
                cmdValidate.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"

                cmdValidate.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                cmdValidate.CommandType = CommandType.Text
                daGLFIRMA.SelectCommand = cmdValidate
                dtGLFIRMA = New DataTable
                dtGLFIRMA.Clear()
                daGLFIRMA.Fill(dtGLFIRMA)
                ' With no GLFIRMA row for AppVar.FIRMA the check is skipped and the dialog still
                ' opens.
                If dtGLFIRMA.Rows.Count > 0 Then
                    ' iBSStr and Trim make a padded value such as "E  " compare equal to "E" as
                    ' well.
                    If iBSStr(dtGLFIRMA.Rows(0).Item("KZ_FIBU")).Trim = "E" Then
                        ' ASKText is emptied and then filled slot by slot: T0 carries the message,
                        ' B0 the only caption "OK", BI the value "W", and every other slot is set
                        ' to an empty string.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie können dieses Programm nicht aufrufen, da Sie eine angeschlossene Fianzbuchhaltung haben [-->GLFIRMA]!" & vbCrLf & vbCrLf & "Wenden Sie sich bitte an die Finanzbuchhaltung.")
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
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        ' Leaving here skips the wait cursor, the dialog and the reload below, so
                        ' the form state stays unchanged.
                        Exit Sub
                    End If
                End If

            Catch myException As Exception 'Muss im Catchblock liegen, damit Fehlermeldung auch benutzt wird
                ' A query or fill failure is reported through Fehlermeldung with the current stack
                ' trace, and the handler then stops without opening the dialog.
                Dim myStackTrace As StackTrace = New StackTrace
                'Anwendungsspezifische Felder festlegen
                Dim Gesendet As Boolean = False
                Dim GesendetText As String = ""
                Dim F As New Fehlermeldung(myStackTrace, myException, Gesendet, GesendetText)
                Exit Sub
            End Try
        End Using
        ' The wait cursor is set before the dialog object is built.
        Cursor.Current = Cursors.WaitCursor
        Dim f1 As New FISTEUERSCHLUESSEL
        f1.ShowInTaskbar = False
        Try
            ' The form is disabled while the dialog runs; the Finally block re-enables it on every
            ' path, including the Exit Sub in the Catch.
            Me.Enabled = False
            ' If ShowDialog throws, Dispose is skipped and control goes to the Catch.
            f1.ShowDialog()
            f1.Dispose()

        Catch myException As Exception 'Muss im Catchblock liegen, damit Fehlermeldung auch benutzt wird
            Dim myStackTrace As StackTrace = New StackTrace
            'Anwendungsspezifische Felder festlegen
            Dim Gesendet As Boolean = False
            Dim GesendetText As String = ""
            Dim F As New Fehlermeldung(myStackTrace, myException, Gesendet, GesendetText)
            ' This exit also skips L_HOLE_MW and the focus move, so no reload happens after a
            ' failed dialog.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Runs only after the dialog closed normally and the form is enabled again; focus then
        ' goes to USTNR.
        L_HOLE_MW()
        USTNR.Focus()
    End Sub

    ''' <summary>
    ''' Same company check and dialog sequence as the tax-key handler, but it opens FIZAHLUNGSBED
    ''' and then calls L_HOLE_ZB and focuses ZB.
    ''' </summary>
    Private Sub tsm_FIZahlungsbed_Click(sender As Object, e As EventArgs) Handles tsm_FIZahlungsbed.Click
        Using cmdValidate As New OdbcCommand


            Try
                cmdValidate.Parameters.Clear()
                cmdValidate.Connection = cnnPGMDBIBS
                cmdValidate.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"

                cmdValidate.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                cmdValidate.CommandType = CommandType.Text
                daGLFIRMA.SelectCommand = cmdValidate
                dtGLFIRMA = New DataTable
                dtGLFIRMA.Clear()
                daGLFIRMA.Fill(dtGLFIRMA)
                If dtGLFIRMA.Rows.Count > 0 Then
                    If iBSStr(dtGLFIRMA.Rows(0).Item("KZ_FIBU")).Trim = "E" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie können dieses Programm nicht aufrufen, da Sie eine angeschlossene Fianzbuchhaltung haben [-->GLFIRMA]!" & vbCrLf & vbCrLf & "Wenden Sie sich bitte an die Finanzbuchhaltung.")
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
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End If
                End If
            Catch myException As Exception 'Muss im Catchblock liegen, damit Fehlermeldung auch benutzt wird
                Dim myStackTrace As StackTrace = New StackTrace
                'Anwendungsspezifische Felder festlegen
                Dim Gesendet As Boolean = False
                Dim GesendetText As String = ""
                Dim F As New Fehlermeldung(myStackTrace, myException, Gesendet, GesendetText)
                Exit Sub
            End Try
        End Using
        Cursor.Current = Cursors.WaitCursor
        Dim f1 As New FIZAHLUNGSBED
        f1.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f1.ShowDialog()
            f1.Dispose()

        Catch myException As Exception 'Muss im Catchblock liegen, damit Fehlermeldung auch benutzt wird
            Dim myStackTrace As StackTrace = New StackTrace
            'Anwendungsspezifische Felder festlegen
            Dim Gesendet As Boolean = False
            Dim GesendetText As String = ""
            Dim F As New Fehlermeldung(myStackTrace, myException, Gesendet, GesendetText)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Reached only when the company check passed and the dialog closed without an exception.
        L_HOLE_ZB()
        ZB.Focus()
    End Sub

    Private Sub B_BRIEFBOGEN_Enter(sender As Object, e As EventArgs) Handles B_BRIEFBOGEN.Enter
        ' Marks the browse button with HeaderFarbe when it gets focus; its Leave handler does
        ' nothing.
        B_BRIEFBOGEN.BackColor = HeaderFarbe
    End Sub

    Private Sub B_BRIEFBOGEN_Leave(sender As Object, e As EventArgs) Handles B_BRIEFBOGEN.Leave

    End Sub

    ''' <summary>
    ''' The filter matches every file name, and the field's current value seeds the dialog's file
    ''' name.
    ''' </summary>
    Private Sub B_BRIEFBOGEN_Click(sender As Object, e As EventArgs) Handles B_BRIEFBOGEN.Click
        OFD.Filter = "Alle(*.*)|*.*"
        OFD.FileName = CStr(BRIEFBOGEN.Value)
        OFD.RestoreDirectory = True
        ' With CheckFileExists set, the dialog accepts only a file that already exists.
        OFD.CheckFileExists = True
        ' BRIEFBOGEN is changed only on OK; a cancel leaves the old path in place.
        If OFD.ShowDialog = DialogResult.OK Then
            BRIEFBOGEN.Value = OFD.FileName
        End If
    End Sub

    ''' <summary>
    ''' Repaints straight after setting the status text so the hint appears at once, then applies
    ''' the active colors.
    ''' </summary>
    Private Sub BRIEFBOGEN_Enter(sender As Object, e As EventArgs) Handles BRIEFBOGEN.Enter
        iBS_SetStatusText("Pfadname des Briefbogens für die Angebots- und/oder Rechnungsschreibung.")
        Me.Refresh()
        BRIEFBOGEN.Appearance.ForeColor = FARBE_AKT_V
        BRIEFBOGEN.Appearance.BackColor = FARBE_AKT_H
    End Sub

    Private Sub BRIEFBOGEN_KeyDown(sender As Object, e As KeyEventArgs) Handles BRIEFBOGEN.KeyDown
        ' Up goes to AD_TEXT5, Down and Enter go to F8, F16 clicks F7; the other listed keys and
        ' all unlisted keys do nothing here.
        Select Case e.KeyValue

            Case Keys.Up
                AD_TEXT5.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                F8.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Undoes the Enter handler: display colors back, status line cleared, form repainted.
    ''' </summary>
    Private Sub BRIEFBOGEN_Leave(sender As Object, e As EventArgs) Handles BRIEFBOGEN.Leave
        BRIEFBOGEN.Appearance.ForeColor = FARBE_ANZ_V
        BRIEFBOGEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BRIEFBOGEN_TextChanged(sender As Object, e As EventArgs) Handles BRIEFBOGEN.TextChanged
        ' The remaining count is 255 minus the current length; with 40 characters the hint reads
        ' "noch 215" and "[40 Zeichen bisher]", and past 255 it goes negative, e.g. 260 gives -5.
        iBS_SetStatusText("Es können noch " & CStr(255 - BRIEFBOGEN.TextLength) & " Zeichen eingegeben werden [" & CStr(BRIEFBOGEN.TextLength) & " Zeichen bisher].")
    End Sub

    ''' <summary>
    ''' Hovering highlights the button in FTAbs with a new bold 8-point FTAfx font and also moves
    ''' keyboard focus onto it.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub

    ''' <summary>
    ''' Restores the normal color FTAbi and the shared font FTAf0 when the mouse leaves.
    ''' </summary>
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover behavior as F2, applied to F7.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover behavior as F2, applied to F8.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Each of the three date buttons toggles the same Monatskalender; which field gets the date is
    ''' decided by AKT_FELD, not by the button pressed.
    ''' </summary>
    Private Sub B_AUFTRAGVOM_Click(sender As Object, e As EventArgs) Handles B_AUFTRAGVOM.Click
        If Monatskalender.Visible Then
            Monatskalender.Visible = False
        Else
            Monatskalender.ShowWeekNumbers = True
            Monatskalender.ShowTodayCircle = True
            Monatskalender.Visible = True
        End If
    End Sub

    Private Sub B_BAUBEGINN_Click(sender As Object, e As EventArgs) Handles B_BAUBEGINN.Click
        If Monatskalender.Visible Then
            Monatskalender.Visible = False
        Else
            Monatskalender.ShowWeekNumbers = True
            Monatskalender.ShowTodayCircle = True
            Monatskalender.Visible = True
        End If
    End Sub

    Private Sub B_BAUENDE_Click(sender As Object, e As EventArgs) Handles B_BAUENDE.Click
        If Monatskalender.Visible Then
            Monatskalender.Visible = False
        Else
            Monatskalender.ShowWeekNumbers = True
            Monatskalender.ShowTodayCircle = True
            Monatskalender.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Takes the selected date from the control's ToString text rather than from the event
    ''' arguments.
    ''' </summary>
    Private Sub Monatskalender_DateSelected(sender As Object, e As DateRangeEventArgs) Handles Monatskalender.DateSelected
        ' The index is searched in lowercase and then moved past "start:" (six characters) plus
        ' one more character; if "start:" is absent, IndexOf gives -1 and x becomes 6.
        Dim x As Integer = Monatskalender.ToString.ToLower.IndexOf("start:") + 7
        ' Exactly ten characters are copied from the original text, which throws if fewer than ten
        ' remain after x.
        Dim y As String = Monatskalender.ToString.Substring(x, 10)
        ' Each known field gets the text and focus moves on: AUFTRAGVOM to BAUBEGINN, BAUBEGINN to
        ' BAUENDE, BAUENDE to BANR.
        If AKT_FELD = "AUFTRAGVOM" Then
            AUFTRAGVOM.Value = y
            BAUBEGINN.Focus()
        ElseIf AKT_FELD = "BAUBEGINN" Then
            BAUBEGINN.Value = y
            BAUENDE.Focus()
        ElseIf AKT_FELD = "BAUENDE" Then
            BAUENDE.Value = y
            BANR.Focus()
        End If
        ' The calendar is hidden even when AKT_FELD matches none of the three date fields and
        ' nothing was written.
        Monatskalender.Visible = False
    End Sub

    Private Sub Monatskalender_Enter(sender As Object, e As EventArgs) Handles Monatskalender.Enter
        iBS_SetStatusText("Monatskalender")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Losing focus hides the calendar and disables all three date buttons together.
    ''' </summary>
    Private Sub Monatskalender_Leave(sender As Object, e As EventArgs) Handles Monatskalender.Leave
        Monatskalender.Visible = False
        B_AUFTRAGVOM.Enabled = False
        B_BAUBEGINN.Enabled = False
        B_BAUENDE.Enabled = False
    End Sub

    ''' <summary>
    ''' Hiding the seven ANZ lists first means no list from another field stays open over this one.
    ''' </summary>
    Private Sub Leitlinien_ID_Enter(sender As Object, e As EventArgs) Handles Leitlinien_ID.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        Leitlinien_ID.Appearance.ForeColor = FARBE_AKT_V
        Leitlinien_ID.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Leitlinien ID des AG für XRechnungen.")
        Me.Refresh()
        ' AKT_FELD records the focused field, as the calendar handler reads it to pick its target.
        AKT_FELD = "Leitlinien_ID"
    End Sub

    ''' <summary>
    ''' Up goes back to BAUENDE; Down and Enter go to Bestellnummer; F16 clicks F7.
    ''' </summary>
    Private Sub Leitlinien_ID_KeyDown(sender As Object, e As KeyEventArgs) Handles Leitlinien_ID.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BAUENDE.Focus()
            Case Keys.Down
                Bestellnummer.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Bestellnummer.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub Leitlinien_ID_Leave(sender As Object, e As EventArgs) Handles Leitlinien_ID.Leave
        Leitlinien_ID.Appearance.ForeColor = FARBE_ANZ_V
        Leitlinien_ID.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same Enter pattern as Leitlinien_ID, with the order-number hint and AKT_FELD
    ''' "Bestellnummer".
    ''' </summary>
    Private Sub Bestellnummer_Enter(sender As Object, e As EventArgs) Handles Bestellnummer.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        Bestellnummer.Appearance.ForeColor = FARBE_AKT_V
        Bestellnummer.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Bestellnummer des AG für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Bestellnummer"
    End Sub

    ''' <summary>
    ''' Up goes to Leitlinien_ID; Down and Enter go to Vertragsnummer; F16 clicks F7.
    ''' </summary>
    Private Sub Bestellnummer_KeyDown(sender As Object, e As KeyEventArgs) Handles Bestellnummer.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Leitlinien_ID.Focus()
            Case Keys.Down
                Vertragsnummer.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Vertragsnummer.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub Bestellnummer_Leave(sender As Object, e As EventArgs) Handles Bestellnummer.Leave
        Bestellnummer.Appearance.ForeColor = FARBE_ANZ_V
        Bestellnummer.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same Enter pattern, with the contract-number hint and AKT_FELD "Vertragsnummer".
    ''' </summary>
    Private Sub Vertragsnummer_Enter(sender As Object, e As EventArgs) Handles Vertragsnummer.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        Vertragsnummer.Appearance.ForeColor = FARBE_AKT_V
        Vertragsnummer.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Vertragsnummer des AG für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Vertragsnummer"
    End Sub

    ''' <summary>
    ''' Up goes to Bestellnummer; Down and Enter go to Ansprechpartner; F16 clicks F7.
    ''' </summary>
    Private Sub Vertragsnummer_KeyDown(sender As Object, e As KeyEventArgs) Handles Vertragsnummer.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Bestellnummer.Focus()
            Case Keys.Down
                Ansprechpartner.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Ansprechpartner.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub Vertragsnummer_Leave(sender As Object, e As EventArgs) Handles Vertragsnummer.Leave
        Vertragsnummer.Appearance.ForeColor = FARBE_ANZ_V
        Vertragsnummer.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same Enter pattern, with the bidder contact hint and AKT_FELD "Ansprechpartner".
    ''' </summary>
    Private Sub Ansprechpartner_Enter(sender As Object, e As EventArgs) Handles Ansprechpartner.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        Ansprechpartner.Appearance.ForeColor = FARBE_AKT_V
        Ansprechpartner.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Ansprechpartner des Bieters für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Ansprechpartner"
    End Sub

    ''' <summary>
    ''' Up goes to Vertragsnummer; Down and Enter jump straight to eMail, so Telefon is reached only
    ''' by Up from eMail or with the mouse.
    ''' </summary>
    Private Sub Ansprechpartner_KeyDown(sender As Object, e As KeyEventArgs) Handles Ansprechpartner.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Vertragsnummer.Focus()
            Case Keys.Down
                eMail.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                eMail.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub Ansprechpartner_Leave(sender As Object, e As EventArgs) Handles Ansprechpartner.Leave
        Ansprechpartner.Appearance.ForeColor = FARBE_ANZ_V
        Ansprechpartner.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same Enter pattern, with the phone hint and AKT_FELD "Telefon".
    ''' </summary>
    Private Sub Telefon_Enter(sender As Object, e As EventArgs) Handles Telefon.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        Telefon.Appearance.ForeColor = FARBE_AKT_V
        Telefon.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Telefon des Ansprechpartner des Bieters für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Telefon"
    End Sub

    ''' <summary>
    ''' Up goes to Ansprechpartner; Down and Enter go to eMail; F16 clicks F7.
    ''' </summary>
    Private Sub Telefon_KeyDown(sender As Object, e As KeyEventArgs) Handles Telefon.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Ansprechpartner.Focus()
            Case Keys.Down
                eMail.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                eMail.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub Telefon_Leave(sender As Object, e As EventArgs) Handles Telefon.Leave
        Telefon.Appearance.ForeColor = FARBE_ANZ_V
        Telefon.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same Enter pattern, with the e-mail hint for the bidder contact.
    ''' </summary>
    Private Sub eMail_Enter(sender As Object, e As EventArgs) Handles eMail.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        eMail.Appearance.ForeColor = FARBE_AKT_V
        eMail.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("eMail des Ansprechpartner des Bieters für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Telefon"
    End Sub

    ''' <summary>
    ''' Up goes to Telefon; Down and Enter go to Ansprechpartner_AG; F16 clicks F7.
    ''' </summary>
    Private Sub eMail_KeyDown(sender As Object, e As KeyEventArgs) Handles eMail.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Telefon.Focus()
            Case Keys.Down
                Ansprechpartner_AG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Ansprechpartner_AG.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub eMail_Leave(sender As Object, e As EventArgs) Handles eMail.Leave
        eMail.Appearance.ForeColor = FARBE_ANZ_V
        eMail.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same Enter pattern for the client contact; no Leave or KeyDown handler for this field
    ''' appears here, so its colors are not reset in this code.
    ''' </summary>
    Private Sub Ansprechpartner_AG_Enter(sender As Object, e As EventArgs) Handles Ansprechpartner_AG.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        Ansprechpartner_AG.Appearance.ForeColor = FARBE_AKT_V
        Ansprechpartner_AG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Ansprechpartner des Auftraggebers für XRechnungen.")
        Me.Refresh()
        ' The value "Ansprechpartner (AG)" does not match the control name, and it matches none of
        ' the names the calendar handler checks.
        AKT_FELD = "Ansprechpartner (AG)"
    End Sub

End Class
