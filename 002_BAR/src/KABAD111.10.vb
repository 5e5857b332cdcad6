' Handles focus, arrow-key navigation and key validation for the tax-key, payment-terms, checkbox
' and bank-key fields of the KABAD111 form. Each Enter handler shows the lookup grid that belongs
' to its field (MWANZ for tax keys, ZBANZ for payment terms, BAANZ for bank keys), hides the other
' grids, highlights the field, sets the status text and records the field name in AKT_FELD, then
' activates the grid row whose key matches the field. KeyDown handlers move focus along a fixed
' order of fields, with up-arrow stepping back. Leave handlers restore the display colours and
' check the entered key against the same grid, raising an ASK message and requesting focus back
' when no row matches.
Imports GL
Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Tax-key field: MWANZ is the only grid shown, and its SL_UST column is the key searched.
    ''' </summary>
    Private Sub USTNR_Enter(sender As Object, e As EventArgs) Handles USTNR.Enter
        MWANZ.Show() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide()
        KSANZ.Hide() : FSANZ.Hide()
        USTNR.Appearance.ForeColor = FARBE_AKT_V : USTNR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Schlüssel Umsatzsteuer")
        Me.Refresh() : AKT_FELD = "USTNR"
        ' An empty value skips the search. Otherwise the first row whose SL_UST text equals the
        ' field's text is activated; for example, value 3 matches a cell holding "3".
        If USTNR.Value = Nothing Then Exit Sub

        For Each Row In MWANZ.Rows
            ' Row.Activated and Exit Sub both belong to the single-line If, so the loop stops only
            ' on a match. With no match the grid stays as it was and no message appears, because
            ' rejecting unknown keys is left to USTNR_Leave.
            If Row.Cells("SL_UST").Value.ToString = USTNR.Value.ToString Then Row.Activated = True : Exit Sub
        Next
    End Sub
    Private Sub USTNR_KeyDown(sender As Object, e As KeyEventArgs) Handles USTNR.KeyDown
        ' KeyValue 38 is up arrow, 40 is down arrow and 13 is Enter. USTNR is the first field
        ' here, so up-arrow only refocuses it. Key 127 clicks the F7 button, and the empty cases
        ' do nothing. e.Handled is never set in these handlers.
        Select Case e.KeyValue
            Case 38 : USTNR.Focus()
            Case 40 : USTNR_SR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : USTNR_SR.Focus()
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub USTNR_Leave(sender As Object, e As EventArgs) Handles USTNR.Leave
        USTNR.Appearance.ForeColor = FARBE_ANZ_V : USTNR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("") : Me.Refresh()
        ' If comparing Value with Nothing throws, the field is set to 0 and left without a lookup
        ' or message.
        Try
            If USTNR.Value = Nothing Then Exit Sub
        Catch ex As Exception
            USTNR.Value = 0 : Exit Sub
        End Try
        ' A matching row ends the handler silently. Only an unknown key falls through to the
        ' message below.
        For Each Row In MWANZ.Rows
            If Row.Cells("SL_UST").Value.ToString = USTNR.Value.ToString Then Row.Activated = True : Exit Sub
        Next
        ' ASKText is rebuilt from an empty string. T0 carries the message with the entered key,
        ' T1–T5 stay blank, B0 is the single OK button, B1–B5 are empty, and BI is "F".
        ' DollarStatus is cleared before ASK() shows the dialog.
        ASKText = ""
        PutItemID(ASKText, "T0", "Der eingegebene Umsatzsteuerschlüssel '" & USTNR.Value & "' ist nicht vorhanden")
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
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' After the dialog the unknown key is replaced by 0 and focus is requested back on the
        ' field.
        USTNR.Value = 0
        USTNR.Focus()
    End Sub

    Private Sub USTNR_SR_Enter(sender As Object, e As EventArgs) Handles USTNR_SR.Enter
        MWANZ.Show() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide()
        KSANZ.Hide() : FSANZ.Hide()
        USTNR_SR.Appearance.ForeColor = FARBE_AKT_V : USTNR_SR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Schlüssel Umsatzsteuer bei Schlußrechnungen")
        Me.Refresh() : AKT_FELD = "USTNR_SR"
        ' An empty final-invoice key takes over USTNR's value and skips the row search, so it
        ' defaults to the general tax key.
        If USTNR_SR.Value = Nothing Then USTNR_SR.Value = USTNR.Value : Exit Sub

        For Each Row In MWANZ.Rows
            If Row.Cells("SL_UST").Value.ToString = USTNR_SR.Value.ToString Then Row.Activated = True : Exit Sub
        Next
    End Sub
    Private Sub USTNR_SR_KeyDown(sender As Object, e As KeyEventArgs) Handles USTNR_SR.KeyDown
        Select Case e.KeyValue
            ' Up-arrow returns to USTNR. Down-arrow and Enter continue to the payment-terms field
            ' ZB.
            Case 38 : USTNR.Focus()
            Case 40 : ZB.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : ZB.Focus()
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub USTNR_SR_Leave(sender As Object, e As EventArgs) Handles USTNR_SR.Leave
        USTNR_SR.Appearance.ForeColor = FARBE_ANZ_V : USTNR_SR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("") : Me.Refresh()
        Try
            ' Same guard as in USTNR_Leave: a failed comparison resets the field to 0 and skips
            ' validation.
            If USTNR_SR.Value = Nothing Then Exit Sub
        Catch ex As Exception
            USTNR_SR.Value = 0 : Exit Sub
        End Try
        For Each Row In MWANZ.Rows
            If Row.Cells("SL_UST").Value.ToString = USTNR_SR.Value.ToString Then Row.Activated = True : Exit Sub
        Next
        ASKText = ""
        ' The message echoes USTNR_SR's own value, not USTNR's.
        PutItemID(ASKText, "T0", "Der eingegebene Umsatzsteuerschlüssel '" & USTNR_SR.Value & "' ist nicht vorhanden")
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
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        USTNR_SR.Value = 0
        USTNR_SR.Focus()
    End Sub

    ''' <summary>
    ''' Payment-terms field for partial invoices. ZBANZ is shown, BLANZ is hidden as well, and rows
    ''' are matched on the ZB column.
    ''' </summary>
    Private Sub ZB_Enter(sender As Object, e As EventArgs) Handles ZB.Enter
        MWANZ.Hide() : ZBANZ.Show() : BAANZ.Hide() : FIANZ.Hide()
        KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        ZB.Appearance.ForeColor = FARBE_AKT_V : ZB.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Der Schlüssel der Zahlungsbedingungstexte bei Abschlagsrechnungen.")
        Me.Refresh() : AKT_FELD = "ZB"

        If ZB.Value = Nothing Then Exit Sub

        For Each Row In ZBANZ.Rows
            If Row.Cells("ZB").Value.ToString = ZB.Value.ToString Then Row.Activated = True : Exit Sub
        Next
    End Sub
    Private Sub ZB_KeyDown(sender As Object, e As KeyEventArgs) Handles ZB.KeyDown
        Select Case e.KeyValue
            ' Up-arrow goes back to USTNR_SR. Down-arrow and Enter go to the CB_KAT checkbox.
            Case 38 : USTNR_SR.Focus()
            Case 40 : CB_KAT.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : CB_KAT.Focus()
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub ZB_Leave(sender As Object, e As EventArgs) Handles ZB.Leave
        ZB.Appearance.ForeColor = FARBE_ANZ_V : ZB.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("") : Me.Refresh()
        Try
            ' Same exception guard as the tax-key fields: the field falls back to 0 when the
            ' comparison throws.
            If ZB.Value = Nothing Then Exit Sub
        Catch ex As Exception
            ZB.Value = 0 : Exit Sub
        End Try
        For Each Row In ZBANZ.Rows
            If Row.Cells("ZB").Value.ToString = ZB.Value.ToString Then Row.Activated = True : Exit Sub
        Next
        ASKText = ""
        ' Unlike the tax-key message, this text does not include the entered value.
        PutItemID(ASKText, "T0", "Der eingegebene Zahlungsbedingungsschlüssel ist nicht vorhanden")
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
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' An unknown payment-terms key is cleared to Nothing, whereas the tax-key fields are reset
        ' to 0.
        ZB.Value = Nothing
        ZB.Focus()
    End Sub

    ''' <summary>
    ''' Checkbox with no lookup grid, so every grid is hidden. Only BackColor is changed, since no
    ''' Appearance colours are set here.
    ''' </summary>
    Private Sub CB_KAT_Enter(sender As Object, e As EventArgs) Handles CB_KAT.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide()
        KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        iBS_SetStatusText("Aktiviert: Das Zahlungszieldatum wird nach Kalendertagen berechnet. Deaktiviert: Nach Werktagen (Mo.-Fr.)")
        Me.Refresh() : AKT_FELD = "CB_KAT" : CB_KAT.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_KAT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KAT.KeyDown
        Select Case e.KeyValue
            ' Up-arrow returns to ZB. Down-arrow and Enter skip ahead to ZB_SR.
            Case 38 : ZB.Focus()
            Case 40 : ZB_SR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : ZB_SR.Focus()
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub CB_KAT_Leave(sender As Object, e As EventArgs) Handles CB_KAT.Leave
        ' The back colour is restored to a fixed light grey, ARGB (255, 240, 240, 240), rather
        ' than FARBE_ANZ_H.
        iBS_SetStatusText("") : Me.Refresh() : CB_KAT.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Behaves like CB_KAT: all grids are hidden, the status text explains the option, and only
    ''' BackColor is highlighted.
    ''' </summary>
    Private Sub CB_BRUNAL_Enter(sender As Object, e As EventArgs) Handles CB_BRUNAL.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide()
        KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        iBS_SetStatusText("Aktiviert: Ein eventueller Nachlaß 1 wird vom Nettorechnungsbetrag berechnet und anschließend vom Bruttobetrag abgezogen!")
        Me.Refresh() : AKT_FELD = "CB_BRUNAL" : CB_BRUNAL.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_BRUNAL_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BRUNAL.KeyDown
        Select Case e.KeyValue
            ' Up-arrow goes to CB_KAT. Down-arrow and Enter go to ZB_SR, the same target CB_KAT
            ' uses.
            Case 38 : CB_KAT.Focus()
            Case 40 : ZB_SR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : ZB_SR.Focus()
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub CB_BRUNAL_Leave(sender As Object, e As EventArgs) Handles CB_BRUNAL.Leave
        ' Restores the same fixed grey as CB_KAT_Leave.
        iBS_SetStatusText("") : Me.Refresh() : CB_BRUNAL.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Payment-terms key for normal and final invoices. It shares the ZBANZ grid and ZB column with
    ''' the ZB field, so both fields validate against the same rows.
    ''' </summary>
    Private Sub ZB_SR_Enter(sender As Object, e As EventArgs) Handles ZB_SR.Enter
        MWANZ.Hide() : ZBANZ.Show() : BAANZ.Hide() : FIANZ.Hide()
        KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        ZB_SR.Appearance.ForeColor = FARBE_AKT_V : ZB_SR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Der Schlüssel der Zahlungsbedingungstexte bei Normal- und Schlußrechnungen.")
        Me.Refresh() : AKT_FELD = "ZB_SR"

        If ZB_SR.Value = Nothing Then Exit Sub

        For Each Row In ZBANZ.Rows
            If Row.Cells("ZB").Value.ToString = ZB_SR.Value.ToString Then Row.Activated = True : Exit Sub
        Next
    End Sub
    Private Sub ZB_SR_KeyDown(sender As Object, e As KeyEventArgs) Handles ZB_SR.KeyDown
        Select Case e.KeyValue
            ' Up-arrow returns to CB_KAT. Down-arrow and Enter continue to CB_P13.
            Case 38 : CB_KAT.Focus()
            Case 40 : CB_P13.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : CB_P13.Focus()
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub ZB_SR_Leave(sender As Object, e As EventArgs) Handles ZB_SR.Leave
        ZB_SR.Appearance.ForeColor = FARBE_ANZ_V : ZB_SR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("") : Me.Refresh()
        Try
            ' A failed comparison resets ZB_SR to 0 and skips validation.
            If ZB_SR.Value = Nothing Then Exit Sub
        Catch ex As Exception
            ZB_SR.Value = 0 : Exit Sub
        End Try
        For Each Row In ZBANZ.Rows
            If Row.Cells("ZB").Value.ToString = ZB_SR.Value.ToString Then Row.Activated = True : Exit Sub
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Der eingegebene Zahlungsbedingungsschlüssel ist nicht vorhanden")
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
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        ' As with ZB, an unknown key is cleared to Nothing before focus is requested back.
        ZB_SR.Value = Nothing
        ZB_SR.Focus()
    End Sub

    ''' <summary>
    ''' Bank-key field: BAANZ is shown and rows are matched on the BANKNR column. No Leave handler
    ''' for BANR appears here, so no unknown-key message follows this field.
    ''' </summary>
    Private Sub BANR_Enter(sender As Object, e As EventArgs) Handles BANR.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Show() : FIANZ.Hide()
        KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        BANR.Appearance.ForeColor = FARBE_AKT_V : BANR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Schlüssel Bankverbindung")
        Me.Refresh() : AKT_FELD = "BANR"
        If BANR.Value = Nothing Then Exit Sub

        For Each Row In BAANZ.Rows
            If Row.Cells("BANKNR").Value.ToString = BANR.Value.ToString Then Row.Activated = True : Exit Sub
        Next
    End Sub
    Private Sub BANR_KeyDown(sender As Object, e As KeyEventArgs) Handles BANR.KeyDown
        Select Case e.KeyValue
            ' Up-arrow goes to Vertragsnummer. Down-arrow and Enter go to the second bank key
            ' BANR2.
            Case 38 : Vertragsnummer.Focus()
            Case 40 : BANR2.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : BANR2.Focus()
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub

End Class
