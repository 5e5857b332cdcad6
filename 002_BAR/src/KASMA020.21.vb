' Event handlers for a print-selection dialog: they check a Von/Bis range, show the name for the
' Bis value, and move focus through DD_KA, CB_PDF, CB_DRD, CB_VOR and B_OK via arrow and Enter
' keys. Each field sets a status-bar hint and highlight colors on Enter and resets them on Leave.
' The two buttons flash briefly and then pass control to F7 or F8 by PerformClick. The shared
' state they touch is ASKText and DollarStatus for the message call and LLDesignerAufrufen for the
' F8 handler.
Imports GL
Imports Infragistics.Win

Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ereignisprozeduren"

    Private Sub MA_BIS_Leave(sender As System.Object, e As System.EventArgs) Handles MA_BIS.Leave

        ' The label is cleared first, so it stays empty when the range is invalid or when no grid
        ' row matches the Bis value.
        LB_BIS.Text = ""
        If MA_VON.Value > MA_BIS.Value Then
            ' ASKText is rebuilt from empty through PutItemID before BAR_Subs.ASK runs. Only T0,
            ' B0 and BI get non-empty values, so the message has one text line and one OK button.
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die 'Von' Eingabe ist größer als die 'Bis' Eingabe!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "!")
            ' DollarStatus is shared form state that is reset to 0 before each message call.
            DollarStatus = 0
            Call BAR_Subs.ASK()
            ' Focus goes back to Bis, so the user cannot leave the field until Von is no longer
            ' greater than Bis.
            MA_BIS.Focus()
        Else
            Call Me.iBS_SetStatusText("")
            MA_BIS.Appearance.ForeColor = FARBE_ANZ_V
            MA_BIS.Appearance.BackColor = FARBE_ANZ_H
            Dim Row As UltraWinGrid.UltraGridRow
            ' A linear scan of the MAANZ grid that compares each trimmed MNR cell with the Bis
            ' value. For example, a Bis value of "100" matches an MNR of " 100 ". Only the first
            ' match's BEZ is shown.
            For Each Row In MAANZ.Rows
                If iBSStr(Row.Cells("MNR").Value).Trim = MA_BIS.Value Then
                    LB_BIS.Text = Row.Cells("BEZ").Value
                    Exit For
                End If
            Next
            ' After a valid range, focus moves on to CB_PDF.
            CB_PDF.Focus()
        End If

    End Sub

    Private Sub DD_KA_Enter(sender As System.Object, e As System.EventArgs) Handles DD_KA.Enter

        iBS_SetStatusText("Es werden nur die Materialsätze dieser Kostenart gedruckt.")
        DD_KA.Appearance.ForeColor = FARBE_AKT_V
        DD_KA.Appearance.BackColor = FARBE_AKT_H

    End Sub

    Private Sub DD_KA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_KA.KeyDown

        ' The key handlers set a fixed focus order: up goes back, and down or Enter goes forward.
        ' The other listed keys are matched on purpose and do nothing, and keys that are not
        ' listed are ignored.
        Select Case e.KeyValue
            Case 38 'Hoch
                MA_BIS.Focus()
            Case 40 'Runter
                CB_PDF.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'Bild-Ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Enter
                CB_PDF.Focus()
            Case 127 'Entf
                ' Forwards this key to the same action as the F7 button, which B_AB also triggers.
                F7.PerformClick()
        End Select

    End Sub

    Private Sub DD_KA_Leave(sender As System.Object, e As System.EventArgs) Handles DD_KA.Leave

        iBS_SetStatusText("")
        DD_KA.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    Private Sub CB_PDF_Enter(sender As Object, e As System.EventArgs) Handles CB_PDF.Enter

        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_PDF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_PDF.KeyDown

        Select Case e.KeyValue
            Case 38 'Hoch
                MA_BIS.Focus()
            Case 40 'Runter
                CB_DRD.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'Bild-Ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Enter
                CB_DRD.Focus()
            Case 127 'Entf
        End Select

    End Sub

    Private Sub CB_PDF_Leave(sender As Object, e As System.EventArgs) Handles CB_PDF.Leave

        iBS_SetStatusText("")
        ' Leave restores a fixed light grey, not the color the box had before Enter.
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As System.EventArgs) Handles CB_DRD.Enter

        iBS_SetStatusText("Aktiviert: Es wird wird auf den gewählten Drucker gedruckt.")
        CB_DRD.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_DRD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_DRD.KeyDown

        Select Case e.KeyValue
            Case 38 'Hoch
                CB_PDF.Focus()
            Case 40 'Runter
                CB_VOR.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'Bild-Ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Enter
                CB_VOR.Focus()
            Case 127 'Entf
        End Select

    End Sub

    Private Sub CB_DRD_Leave(sender As Object, e As System.EventArgs) Handles CB_DRD.Leave


        iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_VOR_Enter(sender As Object, e As System.EventArgs) Handles CB_VOR.Enter

        iBS_SetStatusText("Aktiviert: Vorschau von List & Label.")
        CB_VOR.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_VOR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_VOR.KeyDown

        Select Case e.KeyValue
            Case 38 'Hoch
                CB_DRD.Focus()
            Case 40 'Runter
                B_OK.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'Bild-Ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Enter
                B_OK.Focus()
            Case 127 'Entf

        End Select

    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As System.EventArgs) Handles CB_VOR.Leave


        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub B_AB_Click(sender As System.Object, e As System.EventArgs) Handles B_AB.Click

        ' Refresh forces a repaint before and after Sleep, because the 200 ms sleep blocks the UI
        ' thread and the flash would not show otherwise.
        B_AB.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        B_AB.BackColor = F7_FARBE_H
        Me.Refresh()
        F7.PerformClick()

    End Sub

    Private Sub B_OK_MouseDown(sender As Object, e As MouseEventArgs) Handles B_OK.MouseDown

        B_OK.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        B_OK.BackColor = F8_FARBE_H
        Me.Refresh()

        ' The mouse button picks the mode for F8: right sets LLDesignerAufrufen and left clears
        ' it. Any other button leaves the value from the previous click.
        Select Case e.Button
            Case MouseButtons.Right
                LLDesignerAufrufen = True
            Case MouseButtons.Left
                LLDesignerAufrufen = False
        End Select

        ' F8 runs on MouseDown for every mouse button, after the flag is set, so the F8 handler
        ' reads the updated value.
        F8.PerformClick()

    End Sub
#End Region

End Class
