' Drives keyboard navigation and highlighting for the sheet's header fields, along with a lock
' notice and a progress-bar helper. Every field from TEXT_01 through CE_ANR gets three handlers.
' Enter switches ebene from 1 to 2 through L_SCHALTEN on the first entry, paints the active colors
' and sets a status hint. KeyDown maps key codes to a fixed focus chain and, in most fields, to
' clicking F7. Leave restores the display colors and clears the status text. CB_SPERRE_Click
' builds a message in ASKText for ASK, and L_PB_ANZ swaps the progress bar UPB with the B_MARK
' button.
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Shared

Partial Friend Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Both branches build the same message layout and differ only in the T0 text, chosen by the
    ''' new Checked state of CB_SPERRE. The handler shows the notice but does not itself enable or
    ''' disable any control.
    ''' </summary>
    Private Sub CB_SPERRE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SPERRE.Click
        If CB_SPERRE.Checked = True Then
            ' ASKText is emptied first so that keys left over from an earlier prompt cannot carry
            ' into this one; it is then filled key by key through PutItemID.
            ASKText = ""
            'alle neu
            GL.UFModule.PutItemID(ASKText, "T0", "In diesem Aufmaßblatt können keine Veränderungen mehr vorgenommen werden!")
            ' T1 to T5 are set explicitly empty so that T0 is the only text line given content.
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            ' B0 is the only button given a caption; B1 to B5 stay empty and BI is set to I.
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "I")

            ' DollarStatus is reset before ASK is called; nothing after the call reads it here,
            ' since a single OK answer needs no branching.
            DollarStatus = 0
            ASK()
        Else
            ' This branch repeats the locked branch key for key; keep both in step when changing
            ' keys or layout.
            ASKText = ""
            'alle neu
            GL.UFModule.PutItemID(ASKText, "T0", "In diesem Aufmaßblatt können Veränderungen vorgenommen werden!")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
        End If
    End Sub

    ''' <summary>
    ''' Entering any of these fields while ebene is 1 raises it to 2 and calls L_SCHALTEN once;
    ''' later entries find ebene already at 2 and skip the call. AKT_FELD then stores the literal
    ''' control name as a string.
    ''' </summary>
    Private Sub TEXT_01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_01.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "TEXT_01"
        ' The FARBE_AKT pair is applied on entry, and the Leave handler swaps it back to the
        ' FARBE_ANZ pair, so both handlers must change together.
        TEXT_01.Appearance.ForeColor = FARBE_AKT_V
        TEXT_01.Appearance.BackColor = FARBE_AKT_H

        ' The status bar is cleared because this field has no hint of its own, unlike DD_KTR,
        ' DD_VON, DD_BIS, DD_MKZ and CE_ANR.
        iBS_SetStatusText("")
        ' Refresh repaints the form at once, so the color change shows before the next keystroke
        ' is handled.
        Refresh()
    End Sub

    ''' <summary>
    ''' Key codes are Windows Forms Keys values: 38 (Up) moves to CB_AKTIV, 40 (Down) and 13 (Enter)
    ''' both move to TEXT_02, and 127 (Keys.F16) clicks the F7 button. Cases 39, 37, 34, 36 and 35
    ''' (Right, Left, PageDown, Home, End) are listed with no action, and e.Handled is not set, so
    ''' the control keeps its default behavior for them.
    ''' </summary>
    Private Sub TEXT_01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_01.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_AKTIV.Focus()
            Case 40
                TEXT_02.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                TEXT_02.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' Leave restores the display colors however focus departs, whether by key or by mouse, so the
    ''' highlight does not stick to a field.
    ''' </summary>
    Private Sub TEXT_01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_01.Leave
        TEXT_01.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_01.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    ''' <summary>
    ''' Same pattern as TEXT_01_Enter, with AKT_FELD set to TEXT_02.
    ''' </summary>
    Private Sub TEXT_02_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_02.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "TEXT_02"
        TEXT_02.Appearance.ForeColor = FARBE_AKT_V
        TEXT_02.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' TEXT_02 through TEXT_07 form a chain in which Up moves to the previous field and Down or
    ''' Enter to the next. Reordering the fields therefore means editing the handlers of both
    ''' neighbors.
    ''' </summary>
    Private Sub TEXT_02_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_02.KeyDown
        Select Case e.KeyValue
            Case 38
                TEXT_01.Focus()
            Case 40
                TEXT_03.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                TEXT_03.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub TEXT_02_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_02.Leave
        TEXT_02.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_02.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    ''' <summary>
    ''' Same pattern as TEXT_01_Enter, with AKT_FELD set to TEXT_03.
    ''' </summary>
    Private Sub TEXT_03_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_03.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "TEXT_03"
        TEXT_03.Appearance.ForeColor = FARBE_AKT_V
        TEXT_03.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub TEXT_03_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_03.KeyDown
        Select Case e.KeyValue
            Case 38
                TEXT_02.Focus()
            Case 40
                TEXT_04.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                TEXT_04.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub TEXT_03_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_03.Leave
        TEXT_03.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_03.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    Private Sub TEXT_04_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_04.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "TEXT_04"
        TEXT_04.Appearance.ForeColor = FARBE_AKT_V
        TEXT_04.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub TEXT_04_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_04.KeyDown
        Select Case e.KeyValue
            Case 38
                TEXT_03.Focus()
            Case 40
                TEXT_05.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                TEXT_05.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub TEXT_04_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_04.Leave
        TEXT_04.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_04.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    ''' <summary>
    ''' Same pattern as TEXT_01_Enter, with AKT_FELD set to TEXT_05.
    ''' </summary>
    Private Sub TEXT_05_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_05.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "TEXT_05"
        TEXT_05.Appearance.ForeColor = FARBE_AKT_V
        TEXT_05.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub TEXT_05_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_05.KeyDown
        Select Case e.KeyValue
            Case 38
                TEXT_04.Focus()
            Case 40
                TEXT_06.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                TEXT_06.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub TEXT_05_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_05.Leave
        TEXT_05.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_05.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    Private Sub TEXT_06_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_06.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "TEXT_06"
        TEXT_06.Appearance.ForeColor = FARBE_AKT_V
        TEXT_06.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub TEXT_06_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_06.KeyDown
        Select Case e.KeyValue
            Case 38
                TEXT_05.Focus()
            Case 40
                TEXT_07.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                TEXT_07.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub TEXT_06_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_06.Leave
        TEXT_06.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_06.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    Private Sub TEXT_07_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_07.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "TEXT_07"
        TEXT_07.Appearance.ForeColor = FARBE_AKT_V
        TEXT_07.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub TEXT_07_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_07.KeyDown
        Select Case e.KeyValue
            Case 38
                TEXT_06.Focus()
            Case 40
                TEXT_08.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                TEXT_08.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub TEXT_07_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_07.Leave
        TEXT_07.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_07.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    ''' <summary>
    ''' Same pattern as TEXT_01_Enter, with AKT_FELD set to TEXT_08, the last text field in the
    ''' chain.
    ''' </summary>
    Private Sub TEXT_08_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_08.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "TEXT_08"
        TEXT_08.Appearance.ForeColor = FARBE_AKT_V
        TEXT_08.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' TEXT_08 closes the text block: Down and Enter move on to the date field H_DATUM instead of
    ''' another text field.
    ''' </summary>
    Private Sub TEXT_08_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_08.KeyDown
        Select Case e.KeyValue
            Case 38
                TEXT_07.Focus()
            Case 40
                H_DATUM.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                H_DATUM.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub TEXT_08_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_08.Leave
        TEXT_08.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_08.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    ''' <summary>
    ''' Unlike the text fields, H_DATUM does not set AKT_FELD, so AKT_FELD still holds the name of
    ''' the last text field entered.
    ''' </summary>
    Private Sub H_DATUM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_DATUM.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        H_DATUM.Appearance.ForeColor = FARBE_AKT_V
        H_DATUM.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to TEXT_08, while Down and Enter continue to DD_KTR.
    ''' </summary>
    Private Sub H_DATUM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_DATUM.KeyDown
        Select Case e.KeyValue
            Case 38
                TEXT_08.Focus()
            Case 40
                DD_KTR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                DD_KTR.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub H_DATUM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_DATUM.Leave
        H_DATUM.Appearance.ForeColor = FARBE_ANZ_V
        H_DATUM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    ''' <summary>
    ''' The status hint says this cost carrier is written into all entries of the sheet; the handler
    ''' itself only shows the text and copies nothing.
    ''' </summary>
    Private Sub DD_KTR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KTR.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        DD_KTR.Appearance.ForeColor = FARBE_AKT_V
        DD_KTR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Dieser Kostenträger wird in alle Ansätze dieses Blattes übertragen.")
        Refresh()
    End Sub

    Private Sub DD_KTR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_KTR.KeyDown
        Select Case e.KeyValue
            ' Up from here goes back to H_DATUM, while Down from H_DATUM lands
            ' here.
            Case 38
                H_DATUM.Focus()
            Case 40
                DD_VON.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            ' Enter moves forward to DD_VON, the same as Down, so the range selection follows
            ' directly.
            Case 13
                DD_VON.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub DD_KTR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KTR.Leave
        DD_KTR.Appearance.ForeColor = FARBE_ANZ_V
        DD_KTR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    ''' <summary>
    ''' Here the colors and status hint are set before the ebene switch, the reverse of most other
    ''' Enter handlers, so L_SCHALTEN runs after the highlight is painted. The colors are set on
    ''' ForeColor and BackColor directly rather than through Appearance.
    ''' </summary>
    Private Sub DD_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_VON.Enter
        DD_VON.ForeColor = FARBE_AKT_V
        DD_VON.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Ab diesem Aufmaßblatt erfolgt der Eintrag des Kostenträgers.")
        Refresh()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' When the text is empty, the first list entry is selected so that the range start is not
        ' left blank after entry; this requires the list to hold at least one item.
        If DD_VON.Text = "" Then
            DD_VON.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Arrow, PageDown, Home and End are caught with no action here, and code 127 is not handled,
    ''' so only Enter and Tab move focus: Enter goes back to DD_KTR and Tab goes forward to DD_BIS.
    ''' </summary>
    Private Sub DD_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_VON.KeyDown
        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                DD_KTR.Focus()
            Case 9
                DD_BIS.Focus()
            Case 35
        End Select
    End Sub

    Private Sub DD_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_VON.Leave
        DD_VON.ForeColor = FARBE_ANZ_V
        DD_VON.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Mirrors DD_VON_Enter for the end of the range, including the fallback to the first entry
    ''' when the text is empty.
    ''' </summary>
    Private Sub DD_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_BIS.Enter
        DD_BIS.ForeColor = FARBE_AKT_V
        DD_BIS.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Bis zu diesem Aufmaßblatt erfolgt der Eintrag des Kostenträgers.")
        Refresh()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        If DD_BIS.Text = "" Then
            DD_BIS.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' As in DD_VON, Enter steps back, here to DD_VON. Tab skips DD_MKZ and goes straight to
    ''' CE_ANR.
    ''' </summary>
    Private Sub DD_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_BIS.KeyDown
        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                DD_VON.Focus()
            Case 9
                CE_ANR.Focus()
            Case 35
        End Select
    End Sub

    Private Sub DD_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_BIS.Leave
        DD_BIS.ForeColor = FARBE_ANZ_V
        DD_BIS.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Here the ebene switch runs before the colors and hint are set, the same order as in the text
    ''' fields.
    ''' </summary>
    Private Sub DD_MKZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_MKZ.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        DD_MKZ.ForeColor = FARBE_AKT_V
        DD_MKZ.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Blattkennzeichnung (-->Fakturamengen, LV Mengen, VA Mengen oder Schätzmengen)..")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to DD_BIS, and Down or Enter go to CE_ANR. None of the KeyDown handlers shown moves
    ''' focus into DD_MKZ, so it is reached only by mouse or by the form's tab order.
    ''' </summary>
    Private Sub DD_MKZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_MKZ.KeyDown
        Select Case e.KeyValue
            Case 38
                DD_BIS.Focus()
            Case 40
                CE_ANR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CE_ANR.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub DD_MKZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_MKZ.Leave
        DD_MKZ.ForeColor = FARBE_ANZ_V
        DD_MKZ.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The status hint says this number is carried into every entry of the sheet; the handler
    ''' itself only shows the text.
    ''' </summary>
    Private Sub CE_ANR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CE_ANR.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        CE_ANR.Appearance.ForeColor = FARBE_AKT_V
        CE_ANR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Diese Abschlagsnummer wird in alle Ansätze dieses Blattes übertragen.")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to DD_BIS rather than DD_MKZ, and Down or Enter move to the F8 button, which ends
    ''' the keyboard chain.
    ''' </summary>
    Private Sub CE_ANR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CE_ANR.KeyDown
        Select Case e.KeyValue
            Case 38
                DD_BIS.Focus()
            Case 40
                F8.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                F8.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CE_ANR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CE_ANR.Leave
        CE_ANR.Appearance.ForeColor = FARBE_ANZ_V
        CE_ANR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        Refresh()
    End Sub

    ''' <summary>
    ''' When ART equals AUS, UPB is hidden and B_MARK is shown, and V_MAX is ignored. Any other ART
    ''' value shows the bar starting at 0 with Maximum set to V_MAX and Step set to 1. For example,
    ''' L_PB_ANZ("AN", 40) gives a bar from 0 to 40 that each single step advances by 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        '------------------------------------------------------------------------------------
        ' zeigt aus/anzeigen die Fortschrittsanzeige 
        '
        'Aufruf     : L_PB_ANZ
        '------------------------------------------------------------------------------------

        If ART = "AUS" Then
            ' Fortschritt verbergen, Button anzeigen
            UPB.Hide()
            ' UPB and B_MARK take turns in the same role: each branch shows one and hides the
            ' other.
            B_MARK.Show()
        Else
            ' anzeigen (+ wert auf 0 setzen)
            UPB.Value = 0
            ' Value is set to 0 before Maximum changes, so a value left from an earlier, longer
            ' run cannot exceed a smaller new maximum.
            UPB.Show()
            B_MARK.Hide()

            ' maximalen Wert für den Fortschritt festlegen 
            UPB.Maximum = V_MAX

            ' für Win2000 anpassen!
            If UPB_WiN Then
                ' With UPB_WiN set, the fill uses the default themed alpha, and the custom fill
                ' colors are left as they were.
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                ' visuelle Werte setzen 
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                ' UPB_FARBE_V and UPB_FARBE_H become the fill colors only in this branch, after
                ' the themed alpha is switched to the explicit alpha level.
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            ' Schrittweite festlegen 
            UPB.Step = 1
        End If

    End Sub
End Class
