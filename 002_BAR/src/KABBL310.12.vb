' Event handlers for a form whose grid BLANZ lists sheets keyed by BNR. They cover marking or
' unmarking every row after a confirmation, a pop-up incremental search box, swapping the splitter
' layout, hover styling of the function buttons, editing a graphics file path, opening the
' KABBP310 dialog, and refreshing the totals of the current sheet's row. Confirmations go through
' CL.ASK: ASKText is filled with keyed text and button slots, and DollarStatus is read back
' afterwards. Editing the graphics path, by entering the field or using its browse button, first
' moves ebene from 1 to 2 and calls L_SCHALTEN.
Imports CL = BAR.BAR_Subs
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABBL310
    Inherits iBSForm

    ''' <summary>
    ''' The button caption is the only record of which action is next. "Alle Markieren" sets AKT to
    ''' True and sends "T" to L_UP_BLA for every row's trimmed BNR. Any other caption sets False and
    ''' sends "F".
    ''' </summary>
    Private Sub B_MARK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_MARK.Click
        If B_MARK.Text = "Alle Markieren" Then
            ' ASKText is rebuilt from empty and every slot T0–T5 and B0–B5 is written, unused ones
            ' as empty, so nothing from an earlier dialog is carried over.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen jetzt alle Aufmaßblätter als 'Aktiviert' gekennzeichnet werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbrechen")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is reset before the dialog. If it is 1 after CL.ASK, the handler ends
            ' before any row or caption changes.
            DollarStatus = 0
            CL.ASK()
            If DollarStatus = 1 Then Exit Sub
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen jetzt alle Aufmaßblätter als 'Deaktiviert' gekennzeichnet werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbrechen")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            CL.ASK()
            If DollarStatus = 1 Then Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor

        Dim R3 As UltraGridRow
        ' The caption is not changed until after the loop, so every row gets the same value. Each
        ' row is persisted as soon as its cell is set.
        For Each R3 In BLANZ.Rows()
            If B_MARK.Text = "Alle Markieren" Then
                R3.Cells("AKT").Value = True
                L_UP_BLA(iBSStr(R3.Cells("BNR").Value).Trim(), "T")
            Else
                R3.Cells("AKT").Value = False
                L_UP_BLA(iBSStr(R3.Cells("BNR").Value).Trim(), "F")
            End If
        Next
        ' The caption flips only after all rows are done. For example, "Alle Markieren" marks
        ' every row and then becomes "Alle Demarkieren". Because the test here is against "Alle
        ' Demarkieren", a caption matching neither text ends an unmark pass as "Alle Demarkieren".
        If B_MARK.Text = "Alle Demarkieren" Then
            B_MARK.Text = "Alle Markieren"
        Else
            B_MARK.Text = "Alle Demarkieren"
        End If

        ' L_HOLE_AK and L_ANZ run once, after all rows have been updated, and then the wait cursor
        ' is cleared.
        L_HOLE_AK()
        L_ANZ()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub tsm_F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F.Click
        ' The search box is shown only on demand. It hides itself again when focus leaves it and
        ' on Up, Down or Enter.
        SUEIN.Visible = True
        SUEIN.Focus()
    End Sub

    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
        iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit " &
                          "'Enter' oder den 'Pfeiltasten' oder 'Strg+N' in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Refresh()
    End Sub

    ''' <summary>
    ''' The search runs on every text change against dvKABMEK. A leading '#' asks for a prefix
    ''' match. For example, "#Ab" searches "Ab" with START True, while "Ab" searches anywhere with
    ''' START False. Empty input and a lone "#" do nothing.
    ''' </summary>
    Private Sub SUEIN_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SUEIN.TextChanged
        Dim STR1 As String
        Dim LENGTH As Integer
        Dim START As Boolean

        STR1 = iBSStr(SUEIN.Value).Trim()                        'Eingabe übergeben
        ' This initial value never reaches SUCHEN, because both branches below assign START.
        START = True
        If STR1 = "" Then Exit Sub
        If STR1.Substring(0, 1) = "#" Then
            LENGTH = STR1.Length
            If LENGTH = 1 Then Exit Sub
            START = True                                        'immer am Anfang des Textes suchen
            STR1 = STR1.Substring(1, LENGTH - 1)                'ohne Klammeraffe
        Else
            START = False                                        'immer im gesamten Text suchen
        End If
        SUCHEN(dvKABMEK, STR1, START)
    End Sub

    Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
        ' While StartMerker is set, keys are ignored. Otherwise Up, Down and Enter hand focus to
        ' the grid and hide the box, and the other listed keys fall through with no action.
        If StartMerker Then Exit Sub                            'StartMerker gesetzt, keine Aktion
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up                          'Keyvalue 38
                BLANZ.Focus()
                SUEIN.Visible = False
            Case Windows.Forms.Keys.Down                        'Keyvalue 40
                BLANZ.Focus()
                SUEIN.Visible = False
            Case Windows.Forms.Keys.Right                       'Keyvalue 39
            Case Windows.Forms.Keys.Left                        'Keyvalue 37
            Case Windows.Forms.Keys.PageDown                    'Keyvalue 34
            Case Windows.Forms.Keys.PageUp                      'Keyvalue 33
            Case Windows.Forms.Keys.Home                        'Keyvalue 36
            Case Windows.Forms.Keys.Enter                       'Keyvalue 13
                BLANZ.Focus()
                SUEIN.Visible = False
            Case Windows.Forms.Keys.End                         'Keyvalue 35
        End Select
    End Sub

    Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave
        SUEIN.Visible = False
    End Sub

    Private Sub F3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.Click
        L_HOLE_BL()
    End Sub

    Private Sub tsb_GSHIFT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_GSHIFT.Click
        ' GridShift records which panel holds the grid: 0 means Panel1 and 1 means Panel2. Adding
        ' a control to the other panel's Controls moves it there. Orientation is forced to
        ' Vertical only when going back to 0; the first branch keeps the current orientation.
        If GridShift = 0 Then
            SPLITTER_VER.Panel1.Controls.Add(GB_KEY)
            SPLITTER_VER.Panel1.Controls.Add(GB_DAT)
            SPLITTER_VER.Panel2.Controls.Add(BLANZ)
            GridShift = 1
        Else
            SPLITTER_VER.Orientation = System.Windows.Forms.Orientation.Vertical
            SPLITTER_VER.Panel1.Controls.Add(BLANZ)
            SPLITTER_VER.Panel2.Controls.Add(GB_KEY)
            SPLITTER_VER.Panel2.Controls.Add(GB_DAT)
            GridShift = 0
        End If
        ' After the controls are moved, clicking F3 runs L_HOLE_BL to reload the grid.
        F3.PerformClick()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' L_SCHRIST runs, and the options drop-down is reopened afterwards so the menu stays
        ' visible after the check changes.
        If StartMerker Then Exit Sub                            'StartMerker gesetzt, keine Aktion
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub B_MARK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_MARK.MouseEnter
        ' Hover highlight: FTAbs colour and a new bold 8-point font of family FTAfx. The button
        ' also takes focus, so the pointer alone moves focus.
        B_MARK.ForeColor = FTAbs
        B_MARK.Font = New System.Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        B_MARK.Focus()
    End Sub

    Private Sub F3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseEnter
        ' The F-button MouseEnter/MouseLeave pairs below all follow the same pattern. Enter
        ' applies the highlight and focus, and Leave restores colour FTAbi and font FTAf0.
        F3.ForeColor = FTAbs
        F3.Font = New System.Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub

    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New System.Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = New System.Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New System.Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New System.Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

    Private Sub GRAFIK_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRAFIK.Enter
        ' The first entry into the field at ebene 1 switches to ebene 2 through L_SCHALTEN. Later
        ' entries skip this.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD names the field now being edited. The active colours set here are swapped back
        ' to the display colours in GRAFIK_Leave.
        AKT_FELD = "GRAFIK"                                        'aktuelles FELD
        iBS_SetStatusText("Pfadname der Grafikdatei dieses Aufmaßblattes.")
        Refresh()
        GRAFIK.Appearance.ForeColor = FARBE_AKT_V
        GRAFIK.Appearance.BackColor = FARBE_AKT_H
    End Sub

    Private Sub GRAFIK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GRAFIK.KeyDown
        ' Up goes back to CE_ANR, and Down or Enter moves on to F8. Key value 127 triggers a click
        ' on F7.
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up                          'Keyvalue 38
                CE_ANR.Focus()
            Case Windows.Forms.Keys.Down                        'Keyvalue 40
                F8.Focus()
            Case Windows.Forms.Keys.Right                       'Keyvalue 39
            Case Windows.Forms.Keys.Left                        'Keyvalue 37
            Case Windows.Forms.Keys.PageDown                    'Keyvalue 34
            Case Windows.Forms.Keys.Home                        'Keyvalue 36
            Case Windows.Forms.Keys.Enter                       'Keyvalue 13
                F8.Focus()
            Case 127                                            'Keyvalue 127
                F7.PerformClick()
            Case Windows.Forms.Keys.End                         'Keyvalue 35
        End Select
    End Sub

    Private Sub GRAFIK_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRAFIK.Leave
        ' An empty path is accepted. A non-empty trimmed path that is not an existing file shows
        ' an OK-only message and pulls focus back into the field. In that case the handler returns
        ' early, so the active colours and status text stay in place.
        If iBSStr(GRAFIK.Value).Trim() <> "" Then
            If Not System.IO.File.Exists(iBSStr(GRAFIK.Value).Trim()) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & iBSStr(GRAFIK.Value).Trim() & "' existiert nicht!")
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
                CL.ASK()
                GRAFIK.Focus()
                Exit Sub
            End If
        End If
        GRAFIK.Appearance.ForeColor = FARBE_ANZ_V
        GRAFIK.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub GRAFIK_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRAFIK.TextChanged
        ' The count is based on a 255-character limit. For example, 200 characters gives "noch 55"
        ' and "[200 Zeichen bisher]". Input longer than 255 gives a negative remaining count.
        iBS_SetStatusText("Es können noch " & CStr(255 - GRAFIK.TextLength) & " Zeichen eingegeben werden [" & CStr(GRAFIK.TextLength) & " Zeichen bisher].")
    End Sub

    Private Sub B_GRAFIK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_GRAFIK.Click
        Dim FNAME As String

        ' Browsing also counts as starting to edit, so ebene is switched here just as in
        ' GRAFIK_Enter.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        OFD.Filter = "Alle(*.*)|*.*"
        ' The dialog starts from the current field value. CheckFileExists means OK returns only an
        ' existing file.
        OFD.FileName = CStr(GRAFIK.Value)
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        If OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FNAME = OFD.FileName
            ' The same 255-character limit as the status counter applies. A longer chosen name is
            ' rejected with a message and GRAFIK keeps its old value. Cancelling the dialog also
            ' leaves it unchanged.
            If FNAME.Length > 255 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Dateiname der Grafikdatei übersteigt die maximal mögliche Länge von '255' Stellen!")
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
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                CL.ASK()
                Exit Sub
            Else
                GRAFIK.Value = FNAME
            End If
        End If
    End Sub

    Private Sub tsb_POSUCH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_POSUCH.Click
        Dim IBSFORM As New KABBP310
        IBSFORM.ShowInTaskbar = False                               'Button in der Taskbar wird nicht angezeigt
        Try
            ' VerbindungsOffizier carries the trimmed H_BLATT text to the KABBP310 dialog, so it
            ' is set before ShowDialog.
            VerbindungsOffizier = iBSStr(H_BLATT.Text).Trim()
            ' The form stays disabled while the modal dialog is open. Finally re-enables it on
            ' both the normal and the exception path.
            Enabled = False                                     '[ENABLE FALSCH]
            IBSFORM.ShowDialog()                                'Formulare aufrufen
            IBSFORM.Dispose()
        Catch myException As Exception
            Dim st As StackTrace = New StackTrace()
            ' Any exception from setting up or showing the dialog is reported through
            ' Fehlermeldung with the current stack trace. On that path the dialog form is not
            ' disposed here.
            Dim nFehler As New Fehlermeldung(st, myException, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try
    End Sub

    Private Sub B_Summen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Summen.Click
        Dim R1 As UltraGridRow
        Dim SUM, STD As Decimal

        Cursor.Current = Cursors.WaitCursor
        ' SUM and STD are zeroed and then passed with the current H_BLATT value to L_HOLE_BS,
        ' whose results are written into the grid.
        SUM = 0
        STD = 0
        L_HOLE_BS(CStr(H_BLATT.Value), SUM, STD)

        For Each R1 In BLANZ.Rows()
            ' Only the first row whose BNR equals the trimmed H_BLATT value is updated. The row's
            ' own BNR is not trimmed before comparing.
            If iBSStr(R1.Cells("BNR").Value) = iBSStr(H_BLATT.Value).Trim() Then
                ' The format always gives two decimals with group separators, using the current
                ' culture. For example, 1234.5 becomes "1,234.50", or "1.234,50" in a German
                ' culture.
                R1.Cells("SUM").Value = SUM.ToString("###,###,##0.00")
                R1.Cells("STD").Value = STD.ToString("###,###,##0.00")
                Exit For
            End If
        Next R1
        iBS_SetStatusText("")
        Refresh()
    End Sub

End Class
