' Event handlers and two bank-lookup routines for the KAL380 form. They move keyboard focus
' between fields, highlight the active control, animate the width of the BIETER field and show
' dialogs through ASK. Each dialog is built the same way: clear the shared ASKText, fill it with
' PutItemID entries (T0–T5 text lines, B0–B5 buttons, BI), reset DollarStatus to 0 and call ASK,
' after which DollarStatus holds the answer. L_HOLE_FIBANK fills DD_BANK with the company's bank
' accounts as "number • name" entries, and L_LESE_FIBANK parses the selected entry back into a
' number and loads that bank's details into the empfängerbank fields. Both routines share daFIBANK
' and dtFIBANK, and other handlers read or write form-wide state such as ab_komplett, BAUAKTE and
' the mail template paths.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL

Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reports a disabled sound setting but does not change it: when SoundOnOff is False an
    ''' information dialog appears, and SOUND is called afterwards in either case. Reopening the
    ''' options menu keeps it visible after the click.
    ''' </summary>
    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click

        If SoundOnOff = False Then

            ' ASKText is cleared before the PutItemID calls, and every unused text line and button
            ' is written explicitly as empty.
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")

            ' DollarStatus is reset so that afterwards it reflects only this dialog; here the
            ' answer is not examined.
            DollarStatus = 0
            ASK()

        End If
        SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Moves the form to the desktop's top-left corner at a fixed 1010 by 857 size and resets the
    ''' shared x_pos and y_pos to match. tsb_NORM reaches this handler through PerformClick.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.SetDesktopBounds(x_pos, y_pos, 1010, 857)
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' While StartMerker is True, checked-state changes do not run L_SCHRIST or open the menu.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Grows the field in 10-pixel steps, repainting after each one, until it is at least 390 wide,
    ''' then snaps it to 385. From the width of 81 set by BIETER_Leave, it passes 91, 101 … 391 (31
    ''' steps) before the snap.
    ''' </summary>
    Private Sub BIETER_Enter(sender As Object, e As EventArgs) Handles BIETER.Enter
        Do While BIETER.Width < 390
            BIETER.Width = BIETER.Width + 10
            Me.Refresh()
        Loop
        BIETER.Width = 385
        BIETER.Appearance.ForeColor = FARBE_AKT_V
        BIETER.Appearance.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape all leave the field for H_UZEI. Marking the key handled stops the
    ''' control's own handling of it.
    ''' </summary>
    Private Sub BIETER_KeyDown(sender As Object, e As KeyEventArgs) Handles BIETER.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                H_UZEI.Focus()
                e.Handled = True
            Case Keys.Tab
                H_UZEI.Focus()
                e.Handled = True
            Case Keys.Escape
                H_UZEI.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub BIETER_Leave(sender As Object, e As EventArgs) Handles BIETER.Leave

        ' ab_komplett holds the value accepted at the previous leave, so the template check runs
        ' only when the sender text has changed.
        If ab_komplett = BIETER.Value Then
        Else
            ' The whole print template DRUCKVORLAGEN\<DD_DV.Text>.LST is read and searched,
            ' case-insensitively, for the field name. If the name occurs anywhere, the changed
            ' address is accepted without a dialog.
            Dim reader1 As System.IO.StreamReader = New System.IO.StreamReader(DRUCKVORLAGEN & "\" & DD_DV.Text & ".LST")
            Dim Inhalt As String = reader1.ReadToEnd
            reader1.Close()

            If Inhalt.ToLower.IndexOf("absender_komplett") >= 0 Then
            Else
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Sie haben eine abweichende Absenderadresse eingegeben!")
                UFModule.PutItemID(ASKText, "T1", "In der gewählten Druckvorlage '" & DD_DV.Text & "'")
                UFModule.PutItemID(ASKText, "T2", "ist aber das Feld 'Absender_Komplett' nicht vorhanden!")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "Original beibehalten")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "W")

                DollarStatus = 0
                ASK()
                ' A DollarStatus of 2 restores the previous value, matching the 'Original
                ' beibehalten' caption on B1; any other result keeps the new entry.
                If DollarStatus = 2 Then
                    BIETER.Value = ab_komplett
                End If
            End If

        End If

        ' Shrinks back in 10-pixel steps: from 385 the loop runs 375 … 85, 75, stops below 81, and
        ' the next line sets exactly 81.
        Do While BIETER.Width > 81

            BIETER.Width = BIETER.Width - 10
            Me.Refresh()
        Loop
        BIETER.Width = 81
        BIETER.Appearance.ForeColor = FARBE_ANZ_V
        BIETER.Appearance.BackColor = FARBE_ANZ_H

        ' Stored after the optional restore, so the next comparison starts from whatever value the
        ' field finally kept.
        ab_komplett = BIETER.Value

    End Sub

    Private Sub tsm_CENTER_Click(sender As Object, e As EventArgs) Handles tsm_CENTER.Click
        ' Centres within the screen's working area. The halves are converted to Integer with
        ' banker's rounding: a 1040-high area and an 857-high form give (1040−857)/2 = 91.5, which
        ' becomes 92.
        If tsm_CENTER.Checked = True Then
            Me.Top = (My.Computer.Screen.WorkingArea.Height - Me.Height) / 2
            Me.Left = (My.Computer.Screen.WorkingArea.Width - Me.Width) / 2
        End If
    End Sub

    Private Sub CB_DMS_Enter(sender As Object, e As EventArgs) Handles CB_DMS.Enter
        iBS_SetStatusText("Aktiviert: Zusätzlich zur PDF Datei wird noch eine .TXT Datei mit den Metadaten für das DMS erzeugt.")
        CB_DMS.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_DMS_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DMS.KeyDown

        ' Only Up, Down and Enter move focus (Up to CB_PDF, Down and Enter to CB_DRD). The other
        ' listed keys have empty branches and e.Handled is never set, so the checkbox keeps its
        ' default key handling.
        Select Case e.KeyValue

            Case Keys.Up
                CB_PDF.Focus()
            Case Keys.Down
                CB_DRD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_DRD.Focus()
            Case Keys.F16
        End Select

    End Sub

    ''' <summary>
    ''' Restores a fixed light grey rather than FARBE_ANZ_H.
    ''' </summary>
    Private Sub CB_DMS_Leave(sender As Object, e As EventArgs) Handles CB_DMS.Leave
        iBS_SetStatusText("")
        CB_DMS.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Hovering F5, F7 or F8 shows the control in bold and also moves focus to it. MouseLeave
    ''' restores colour and font but leaves the focus where it is.
    ''' </summary>
    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub

    Private Sub tsm_AUFSETZEN_DATUM_Click(sender As Object, e As EventArgs) Handles tsm_AUFSETZEN_DATUM.Click
        H_DATUM.Focus()
    End Sub

    Private Sub CB_EMAIL_Click(sender As Object, e As EventArgs) Handles CB_EMAIL.Click
        ' The dialog only informs: CB_EMAIL stays checked even without CB_BA, and L_RK_LIST runs
        ' in every case.
        If CB_EMAIL.Checked = True And CB_BA.Checked = False Then

            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Für den Rechnungsversand per 'OUTLOOK' muß die Bauakte aktiviert werden!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()

        End If
        L_RK_LIST()
    End Sub

    ''' <summary>
    ''' Offers the stored mail template for editing: documents of type "A" use PfadnameMail_Angebot,
    ''' all others use PfadnameMail. Only an OK result writes the chosen file back into that field.
    ''' The path is quoted so that names with spaces reach wordpad as one argument.
    ''' </summary>
    Private Sub B_OUTLOOK_Click(sender As Object, e As EventArgs) Handles B_OUTLOOK.Click
        OFD.Filter = "Alle(*.*)|*.*"
        OFD.FileName = PfadnameMail
        If H_TYP.Value = "A" Then
            OFD.FileName = PfadnameMail_Angebot
        End If
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True

        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then

            If H_TYP.Value = "A" Then
                PfadnameMail_Angebot = OFD.FileName
                System.Diagnostics.Process.Start("wordpad.exe", """" & PfadnameMail_Angebot & """")

            Else
                PfadnameMail = OFD.FileName
                System.Diagnostics.Process.Start("wordpad.exe", """" & PfadnameMail & """")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Widens the subject box to 630 and hides DD_BANK, CB_ZUG and CB_XRECHNUNG while it is active.
    ''' BT_OUTLOOK_Leave shows them again and restores width 100. For type "A", the text is set to
    ''' Betreffzeile_Angebot on every entry.
    ''' </summary>
    Private Sub BT_OUTLOOK_Enter(sender As Object, e As EventArgs) Handles BT_OUTLOOK.Enter
        DD_BANK.Visible = False

        If iBSStr(H_TYP.Value).Trim = "A" Then
            BT_OUTLOOK.Text = Betreffzeile_Angebot
        End If
        CB_ZUG.Visible = False
        CB_XRECHNUNG.Visible = False
        BT_OUTLOOK.Width = 630
        BT_OUTLOOK.Appearance.ForeColor = FARBE_AKT_V
        BT_OUTLOOK.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Betrefftextzeile für die Übergabe nach OUTLOOK.")
        Me.Refresh()

    End Sub

    Private Sub BT_OUTLOOK_Leave(sender As Object, e As EventArgs) Handles BT_OUTLOOK.Leave
        DD_BANK.Visible = True
        CB_ZUG.Visible = True
        CB_XRECHNUNG.Visible = True
        BT_OUTLOOK.Width = 100
        BT_OUTLOOK.Appearance.ForeColor = FARBE_ANZ_V
        BT_OUTLOOK.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    Private Sub tsm_INFO_I_Click(sender As Object, e As EventArgs) Handles tsm_INFO_I.Click

        tsm_INFO.PerformClick()

    End Sub

    ''' <summary>
    ''' Each of these handlers serves the menu items in its Handles clause and passes a web address
    ''' to Process.Start, which opens it through the shell's default handler.
    ''' </summary>
    Private Sub tsm_I_Valnolio_Click(sender As Object, e As EventArgs) Handles tsm_I_Valnolio.Click, tsm_I_Höhne.Click

        System.Diagnostics.Process.Start("http://www.softwarepartner.example/")

    End Sub

    Private Sub tsm_I_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_I_Miberen.Click, tsm_I_Breukel.Click

        System.Diagnostics.Process.Start("http://www.softwarepartner.example/")

    End Sub

    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_I_Fenrivia.Click, tsm_I_Bumb.Click

        System.Diagnostics.Process.Start("http://www.softwarepartner.example/")

    End Sub

    Private Sub tsm_I_Beck_Click(sender As Object, e As EventArgs) Handles tsm_I_Beck.Click

        System.Diagnostics.Process.Start("http://www.softwarepartner.example/")

    End Sub

    Private Sub CB_ZUG_Enter(sender As Object, e As EventArgs) Handles CB_ZUG.Enter
        iBS_SetStatusText("Aktiviert: ZUGFeRD Integration (=Zentraler User Guide des Forums elektronische Rechnung Deutschland)(=PDF mit integrierter XML) ")
        CB_ZUG.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_ZUG_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ZUG.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_EMAIL.Focus()
            Case Keys.Down
                ' When BAUAKTE is empty, CB_BA is skipped and focus jumps to F8. The same rule
                ' applies to Down, Tab and Enter here and in CB_XRECHNUNG_KeyDown.
                If BAUAKTE = "" Then
                    F8.Focus()
                Else : CB_BA.Focus()
                End If
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Tab
                If BAUAKTE = "" Then
                    F8.Focus()
                Else : CB_BA.Focus()
                End If
            Case Keys.Enter
                If BAUAKTE = "" Then
                    F8.Focus()
                Else : CB_BA.Focus()
                End If
            Case Keys.F16
        End Select

    End Sub

    Private Sub CB_ZUG_Leave(sender As Object, e As EventArgs) Handles CB_ZUG.Leave
        iBS_SetStatusText("")
        CB_ZUG.BackColor = Color.FromArgb(255, 240, 240, 240)
        ' CB_ZUG and CB_XRECHNUNG exclude each other, checked when either box is left: the box
        ' being left keeps its tick and the other is cleared. Checking XRECHNUNG, moving to ZUG,
        ' checking it and leaving ZUG clears XRECHNUNG.
        If CB_ZUG.Checked = True And CB_XRECHNUNG.Checked = True Then
            CB_XRECHNUNG.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DD_BANK from FIBANK for the current company, with one "BANKNR • BEZ1" entry per
    ''' row, ordered by bank number.
    ''' </summary>
    Private Sub L_HOLE_FIBANK()

        '1. Füllen der DD
        DD_BANK.Items.Clear()
        ' The leading empty entry allows "no bank" to be chosen; L_LESE_FIBANK returns with blank
        ' bank fields for that choice.
        DD_BANK.Items.Add("")

        Dim cmd As New OdbcCommand

        Try

            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMDBIBS

            ' ODBC binds the ? markers by position, so parameters must be added in SQL order;
            ' their names do not matter.
            cmd.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = ? ORDER BY BANKNR"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA

            cmd.CommandType = CommandType.Text
            daFIBANK.SelectCommand = cmd

            ' dtFIBANK is replaced on every call here and in L_LESE_FIBANK, so neither routine
            ' sees the other's rows.
            dtFIBANK = New DataTable
            daFIBANK.Fill(dtFIBANK)

            If dtFIBANK.Rows.Count > 0 Then

                For i = 0 To dtFIBANK.Rows.Count - 1

                    DD_BANK.Items.Add(iBSStr(dtFIBANK.Rows(i)("BANKNR")).Trim & " • " & iBSStr(dtFIBANK.Rows(i)("BEZ1")).Trim)

                Next

            End If

        Catch ex As Exception

            MessageBox.Show("Die Bankverbindungen konnten nicht gelesen werden!" & vbCrLf & ex.Message)
            ' On a read error the method returns before the colour assignment below; Finally still
            ' disposes the command.
            Exit Sub
        Finally

            If Not cmd Is Nothing Then cmd.Dispose()

        End Try

        DD_BANK.ForeColor = FARBE_ANZ_V
        DD_BANK.BackColor = FARBE_ANZ_H


    End Sub

    Private Sub L_LESE_FIBANK()

        ' The four recipient-bank fields are cleared first, so they stay empty when nothing is
        ' selected, no row matches or the query fails.
        empfängerbank_bez__ = ""
        empfängerbank_ort__ = ""
        empfängerbank_iban_ = ""
        empfängerbank_swift = ""

        If DD_BANK.Text = "" Then
            Exit Sub
        End If

        ' Splits the entry built by L_HOLE_FIBANK: "12 • Hausbank" gives "12 " and " Hausbank",
        ' and only the first part goes through iBSInt into BANKNR.
        Dim array() As String = DD_BANK.Text.Split(New Char() {"•"c})

        Dim cmd As New OdbcCommand
        ' The outer Try has an empty Catch, so anything that escapes the inner handler is
        ' discarded and the method simply returns.
        Try
            Try

                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMDBIBS

                cmd.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = ? AND BANKNR = ? ORDER BY BANKNR"
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                cmd.Parameters.Add("BANKNR", OdbcType.Int).Value = iBSInt(array(0))

                cmd.CommandType = CommandType.Text
                daFIBANK.SelectCommand = cmd

                dtFIBANK = New DataTable
                daFIBANK.Fill(dtFIBANK)

                ' Only the first returned row is used. Exit Sub inside the Try still runs the
                ' Finally that disposes the command.
                If dtFIBANK.Rows.Count > 0 Then

                    empfängerbank_bez__ = iBSStr(dtFIBANK.Rows(0)("BEZ1")).Trim
                    empfängerbank_ort__ = iBSStr(dtFIBANK.Rows(0)("ORT")).Trim
                    empfängerbank_iban_ = iBSStr(dtFIBANK.Rows(0)("IBAN")).Trim
                    empfängerbank_swift = iBSStr(dtFIBANK.Rows(0)("SWIFT")).Trim

                Else

                    Exit Sub

                End If

            Catch ex As Exception

                MessageBox.Show("Die Bankdaten konnten nicht gelesen werden!" & vbCrLf & ex.Message)
                Exit Sub
            Finally

                If Not cmd Is Nothing Then cmd.Dispose()

            End Try


        Catch ex As Exception

        End Try

    End Sub

    Private Sub CB_XRECHNUNG_Enter(sender As Object, e As EventArgs) Handles CB_XRECHNUNG.Enter
        iBS_SetStatusText("Aktiviert: Es wird zusätzlich eine XML Datei mit den Rechnungsdaten im Format 'XRechnung' erzeugt.")
        CB_XRECHNUNG.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_XRECHNUNG_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_XRECHNUNG.KeyDown

        ' Up returns to CB_ZUG; Down, Tab and Enter follow the same BAUAKTE rule as
        ' CB_ZUG_KeyDown.
        Select Case e.KeyValue

            Case Keys.Up
                CB_ZUG.Focus()
            Case Keys.Down
                If BAUAKTE = "" Then
                    F8.Focus()
                Else : CB_BA.Focus()
                End If
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Tab
                If BAUAKTE = "" Then
                    F8.Focus()
                Else : CB_BA.Focus()
                End If
            Case Keys.Enter
                If BAUAKTE = "" Then
                    F8.Focus()
                Else : CB_BA.Focus()
                End If
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_XRECHNUNG_Leave(sender As Object, e As EventArgs) Handles CB_XRECHNUNG.Leave
        iBS_SetStatusText("")
        CB_XRECHNUNG.BackColor = Color.FromArgb(255, 240, 240, 240)
        ' Mirrors CB_ZUG_Leave: leaving this box with both ticked clears CB_ZUG.
        If CB_ZUG.Checked = True And CB_XRECHNUNG.Checked = True Then
            CB_ZUG.Checked = False
        End If

    End Sub
End Class
