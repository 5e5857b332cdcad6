' Focus, keyboard and status-bar handlers for a block of entry fields on the KABAD111 form. Fields
' follow a common cycle: Enter hides the seven controls MWANZ through BLANZ or shows the one tied
' to the field, paints the field in the FARBE_AKT colours, puts a hint in the status bar and
' records the field in AKT_FELD. KeyDown moves focus along a fixed up/down chain of fields, and
' Leave restores the FARBE_ANZ colours and clears the status bar. For BAULEITER, KOSTENSTELLE,
' KDNR, SACHKONTO and SK_AB, Enter also activates the first grid row that matches the field's
' current value. KOSTENSTELLE saves its value on entry in RKostenstelle, and its ValueChanged
' handler compares against that saved value.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule

Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Reverts the field to the display colours and blanks the status bar; Me.Refresh repaints at
    ''' once instead of waiting for the next paint cycle.
    ''' </summary>
    Private Sub AD_TEXT3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT3.Leave
        AD_TEXT3.Appearance.ForeColor = FARBE_ANZ_V : AD_TEXT3.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' Runs on every change, so the counter replaces the Enter hint from the first keystroke on.
    ''' </summary>
    Private Sub AD_TEXT3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT3.TextChanged
        ' The remaining count is 50 minus the current length, e.g. 12 characters typed shows 38
        ' remaining and 12 so far.
        iBS_SetStatusText("Es können noch " & CStr(50 - AD_TEXT3.TextLength) & " Zeichen eingegeben werden [" & CStr(AD_TEXT3.TextLength) & " Zeichen bisher].")
    End Sub

    ''' <summary>
    ''' All seven lookup controls are hidden because this free-text field has no list attached.
    ''' </summary>
    Private Sub AD_TEXT4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT4.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        AD_TEXT4.Appearance.ForeColor = FARBE_AKT_V : AD_TEXT4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zusatztext 4 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... oder Angeboten") : Me.Refresh()
        ' AKT_FELD keeps the name of the field that most recently got focus, for use by other
        ' handlers of the form.
        AKT_FELD = "AD_TEXT4"
    End Sub
    Private Sub AD_TEXT4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AD_TEXT4.KeyDown
        ' Up goes back to AD_TEXT3, while Down and Return both go on to AD_TEXT5. The Right, Left,
        ' PageDown, Home and End cases do nothing, and e.Handled is never set, so those keys keep
        ' their normal editing behaviour.
        Select Case e.KeyValue
            Case vbKeyUp : AD_TEXT3.Focus()
            Case vbKeyDown : AD_TEXT5.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn : AD_TEXT5.Focus()
            ' Key value 127 triggers the F7 button through PerformClick, the same as a mouse click
            ' on it.
            Case 127 : F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub
    Private Sub AD_TEXT4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT4.Leave
        AD_TEXT4.Appearance.ForeColor = FARBE_ANZ_V : AD_TEXT4.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' Same 50-character counter as AD_TEXT3, computed from this field's own TextLength.
    ''' </summary>
    Private Sub AD_TEXT4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT4.TextChanged
        iBS_SetStatusText("Es können noch " & CStr(50 - AD_TEXT4.TextLength) & " Zeichen eingegeben werden [" & CStr(AD_TEXT4.TextLength) & " Zeichen bisher].")
    End Sub

    Private Sub AD_TEXT5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT5.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        AD_TEXT5.Appearance.ForeColor = FARBE_AKT_V : AD_TEXT5.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zusatztext 5 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... oder Angeboten") : Me.Refresh()
        AKT_FELD = "AD_TEXT5"
    End Sub
    ''' <summary>
    ''' AD_TEXT5 is the last text line: Down and Return leave the text block for BAULEITER, and Up
    ''' returns to AD_TEXT4.
    ''' </summary>
    Private Sub AD_TEXT5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AD_TEXT5.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp : AD_TEXT4.Focus()
            Case vbKeyDown : BAULEITER.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn : BAULEITER.Focus()
            Case 127 : F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub
    Private Sub AD_TEXT5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT5.Leave
        AD_TEXT5.Appearance.ForeColor = FARBE_ANZ_V : AD_TEXT5.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub
    Private Sub AD_TEXT5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AD_TEXT5.TextChanged
        iBS_SetStatusText("Es können noch " & CStr(50 - AD_TEXT5.TextLength) & " Zeichen eingegeben werden [" & CStr(AD_TEXT5.TextLength) & " Zeichen bisher].")
    End Sub

    ''' <summary>
    ''' Only BLANZ is shown here, so the list next to the field matches its content.
    ''' </summary>
    Private Sub BAULEITER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAULEITER.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Show()
        BAULEITER.Appearance.ForeColor = FARBE_AKT_V : BAULEITER.Appearance.BackColor = FARBE_AKT_H
        ' AKT_FELD gets "BAUFUEHRER", not the control name, so any code that tests AKT_FELD for
        ' this field must use that string.
        iBS_SetStatusText("Bauleiter") : Me.Refresh() : AKT_FELD = "BAUFUEHRER"
        ' In VB a string compared with Nothing counts as empty, so a blank or whitespace-only
        ' value skips the row search.
        If iBSStr(BAULEITER.Value).Trim = Nothing Then Exit Sub
        Dim GRID_ROW As UltraGridRow
        ' The search walks BLANZ in row order and activates the first row whose BEZ text exactly
        ' equals the trimmed value. Exit For stops there, so later duplicates are never reached.
        For Each GRID_ROW In BLANZ.Rows
            If GRID_ROW.Cells("BEZ").Value.ToString = iBSStr(BAULEITER.Value).Trim Then
                GRID_ROW.Activated = True : Exit For
            End If
        Next GRID_ROW
    End Sub
    Private Sub BAULEITER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BAULEITER.KeyDown
        Select Case e.KeyValue
            ' Chain position: AD_TEXT5 above, AUFTRAGVOM below and on Return.
            Case vbKeyUp : AD_TEXT5.Focus()
            Case vbKeyDown : AUFTRAGVOM.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn : AUFTRAGVOM.Focus()
            Case 127 : F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub
    Private Sub BAULEITER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAULEITER.Leave
        BAULEITER.Appearance.ForeColor = FARBE_ANZ_V : BAULEITER.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' KSANZ is shown first and the other six are hidden, so the list is visible while the default
    ''' below is worked out.
    ''' </summary>
    Private Sub KOSTENSTELLE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOSTENSTELLE.Enter
        KSANZ.Show() : MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        KOSTENSTELLE.Appearance.ForeColor = FARBE_AKT_V : KOSTENSTELLE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenstelle der Betriebsbuchhaltung") : Me.Refresh() : AKT_FELD = "KOSTENSTELLE"
        ' The value at entry is saved before any default is written, so KOSTENSTELLE_ValueChanged
        ' compares against what the field held when focus arrived.
        RKostenstelle = KOSTENSTELLE.Value
        ' An empty field gets a default built from PROJEKT_NR; a filled field instead has its
        ' matching KSANZ row activated.
        If KOSTENSTELLE.Value = Nothing Then
            Dim Kunden_Nr = ""
            Dim i As Integer = 0
            Try
                ' Keeps only characters between "0" and "9" in their original order, e.g.
                ' PROJEKT_NR "P-12/34" gives "1234".
                For i = 0 To PROJEKT_NR.Length - 1
                    If (PROJEKT_NR.Substring(i, 1) >= "0") And (PROJEKT_NR.Substring(i, 1) <= "9") Then
                        If Kunden_Nr = "" Then
                            Kunden_Nr = PROJEKT_NR.Substring(i, 1)
                        Else
                            Kunden_Nr = Kunden_Nr & PROJEKT_NR.Substring(i, 1)
                        End If
                    End If
                Next i
                ' The digit string goes through iBSInt before it is stored as the field value.
                KOSTENSTELLE.Value = iBSInt(Kunden_Nr)
            Catch ex As Exception

            End Try


        Else
            ' Row match compares the KNR cell text with the field value's text and activates the
            ' first hit only.
            Dim GRID_ROW As UltraGridRow
            For Each GRID_ROW In KSANZ.Rows
                If GRID_ROW.Cells("KNR").Value.ToString = KOSTENSTELLE.Value.ToString Then
                    GRID_ROW.Activated = True : Exit For
                End If
            Next GRID_ROW
        End If
    End Sub
    ''' <summary>
    ''' Chain position: CB_KZ_SOLL_BEBU above, KDNR below and on Return.
    ''' </summary>
    Private Sub KOSTENSTELLE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KOSTENSTELLE.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp : CB_KZ_SOLL_BEBU.Focus()
            Case vbKeyDown : KDNR.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn : KDNR.Focus()
            Case 127 : F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub
    Private Sub KOSTENSTELLE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOSTENSTELLE.Leave
        KOSTENSTELLE.Appearance.ForeColor = FARBE_ANZ_V : KOSTENSTELLE.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub
    Private Sub KOSTENSTELLE_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOSTENSTELLE.ValueChanged
        ' Or evaluates both sides. The handler returns when the new value is 0 or still equals the
        ' value saved on Enter.
        If KOSTENSTELLE.Value = 0 Or RKostenstelle = KOSTENSTELLE.Value Then Exit Sub
        ' A field that was empty or 0 on entry also returns here, e.g. right after Enter fills in
        ' a default.
        If RKostenstelle = 0 Then Exit Sub
        ' Also returns unless AppVar.BEZ_FIRMA, lower-cased, contains one of the two fixed
        ' substrings.
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") < 0 And AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") < 0 Then Exit Sub
    End Sub

    ''' <summary>
    ''' FIANZ is the list for this field, and the search below looks it up by its KTO column.
    ''' </summary>
    Private Sub KDNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KDNR.Enter
        FIANZ.Show() : MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        KDNR.Appearance.ForeColor = FARBE_AKT_V : KDNR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kundennummer") : Me.Refresh() : AKT_FELD = "KDNR"
        ' An empty customer number leaves the current FIANZ row as it is.
        If KDNR.Value = Nothing Then Exit Sub
        Dim GRID_ROW As UltraGridRow
        ' The first row whose KTO text equals the field value's text is activated, and the search
        ' stops there.
        For Each GRID_ROW In FIANZ.Rows
            If GRID_ROW.Cells("KTO").Value.ToString = KDNR.Value.ToString Then
                GRID_ROW.Activated = True : Exit For
            End If
        Next GRID_ROW
    End Sub
    ''' <summary>
    ''' Chain position: KOSTENSTELLE above, SACHKONTO below and on Return.
    ''' </summary>
    Private Sub KDNR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KDNR.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp : KOSTENSTELLE.Focus()
            Case vbKeyDown : SACHKONTO.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn : SACHKONTO.Focus()
            Case 127 : F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub
    Private Sub KDNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KDNR.Leave
        KDNR.Appearance.ForeColor = FARBE_ANZ_V : KDNR.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub

    ''' <summary>
    ''' SACHKONTO shows FSANZ, the same control that SK_AB uses.
    ''' </summary>
    Private Sub SACHKONTO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SACHKONTO.Enter
        FSANZ.Show() : MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : BLANZ.Hide()
        SACHKONTO.Appearance.ForeColor = FARBE_AKT_V : SACHKONTO.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Erlöskonto der FiBu") : Me.Refresh() : AKT_FELD = "SACHKONTO"

        ' With no value there is nothing to match, so the FSANZ row is left unchanged.
        If SACHKONTO.Value = Nothing Then Exit Sub
        Dim GRID_ROW As UltraGridRow
        ' Matches on the KTO column with exact text equality and activates the first hit only.
        For Each GRID_ROW In FSANZ.Rows
            If GRID_ROW.Cells("KTO").Value.ToString = SACHKONTO.Value.ToString Then
                GRID_ROW.Activated = True : Exit For
            End If
        Next GRID_ROW
    End Sub
    ''' <summary>
    ''' Chain position: KDNR above, SK_AB below and on Return.
    ''' </summary>
    Private Sub SACHKONTO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SACHKONTO.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp : KDNR.Focus()
            Case vbKeyDown : SK_AB.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn : SK_AB.Focus()
            Case 127 : F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub
    Private Sub SACHKONTO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SACHKONTO.Leave
        SACHKONTO.Appearance.ForeColor = FARBE_ANZ_V : SACHKONTO.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub

    ''' <summary>
    ''' SK_AB shares FSANZ with SACHKONTO. Moving between the two keeps the same list visible and
    ''' only changes the active row.
    ''' </summary>
    Private Sub SK_AB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SK_AB.Enter
        FSANZ.Show() : MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : BLANZ.Hide()
        SK_AB.Appearance.ForeColor = FARBE_AKT_V : SK_AB.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Statistisches Konto für die Übergabe der Abschlagsrechnungen an die Finanzbuchhaltung") : Me.Refresh() : AKT_FELD = "SK_AB"
        If SK_AB.Value = Nothing Then Exit Sub
        Dim GRID_ROW As UltraGridRow
        ' Same first-match search on KTO as SACHKONTO, using SK_AB's value.
        For Each GRID_ROW In FSANZ.Rows
            If GRID_ROW.Cells("KTO").Value.ToString = SK_AB.Value.ToString Then
                GRID_ROW.Activated = True : Exit For
            End If
        Next GRID_ROW
    End Sub
    ''' <summary>
    ''' Chain position: SACHKONTO above, VERTRAG_NR below and on Return.
    ''' </summary>
    Private Sub SK_AB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SK_AB.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp : SACHKONTO.Focus()
            Case vbKeyDown : VERTRAG_NR.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn : VERTRAG_NR.Focus()
            Case 127 : F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub
    Private Sub SK_AB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SK_AB.Leave
        SK_AB.Appearance.ForeColor = FARBE_ANZ_V : SK_AB.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub

    ''' <summary>
    ''' Free-text field, so all seven lookup controls are hidden and no row search follows.
    ''' </summary>
    Private Sub VERTRAG_NR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VERTRAG_NR.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        VERTRAG_NR.Appearance.ForeColor = FARBE_AKT_V : VERTRAG_NR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Vertrags- oder Bestellnummer") : Me.Refresh() : AKT_FELD = "VERTRAG_NR"
    End Sub
    ''' <summary>
    ''' Chain position: SK_AB above, GEW_NR below and on Return.
    ''' </summary>
    Private Sub VERTRAG_NR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VERTRAG_NR.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp : SK_AB.Focus()
            Case vbKeyDown : GEW_NR.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn : GEW_NR.Focus()
            Case 127 : F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub
    Private Sub VERTRAG_NR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VERTRAG_NR.Leave
        VERTRAG_NR.Appearance.ForeColor = FARBE_ANZ_V : VERTRAG_NR.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub

    ''' <summary>
    ''' No list is tied to this field, and AKT_FELD gets "GEWERK" rather than the control name.
    ''' </summary>
    Private Sub GEW_NR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GEW_NR.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        GEW_NR.Appearance.ForeColor = FARBE_AKT_V : GEW_NR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gewerkenummer") : Me.Refresh() : AKT_FELD = "GEWERK"
    End Sub
    ''' <summary>
    ''' Chain position: VERTRAG_NR above, LKZ below and on Return.
    ''' </summary>
    Private Sub GEW_NR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GEW_NR.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp : VERTRAG_NR.Focus()
            Case vbKeyDown : LKZ.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn : LKZ.Focus()
            Case 127 : F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub
    ''' <summary>
    ''' Unlike the other Leave handlers, this one also rewrites the field's value.
    ''' </summary>
    Private Sub GEW_NR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GEW_NR.Leave
        ' The value is replaced by iBSInt of itself before the colours are reset, so the field
        ' holds that result once focus has left.
        GEW_NR.Value = iBSInt(GEW_NR.Value) : GEW_NR.Appearance.ForeColor = FARBE_ANZ_V : GEW_NR.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' Free-text field with no list, so all seven lookup controls are hidden.
    ''' </summary>
    Private Sub LKZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LKZ.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        LKZ.Appearance.ForeColor = FARBE_AKT_V : LKZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Länderkennzeichen für Spezialauswertungen der Rechnungsschreibung.") : Me.Refresh() : AKT_FELD = "LKZ"
    End Sub
    ''' <summary>
    ''' Chain position: GEW_NR above, KZI below and on Return.
    ''' </summary>
    Private Sub LKZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LKZ.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp : GEW_NR.Focus()
            Case vbKeyDown : KZI.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn : KZI.Focus()
            Case 127 : F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the status bar, the same as the other Leave
    ''' handlers.
    ''' </summary>
    Private Sub LKZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LKZ.Leave
        LKZ.Appearance.ForeColor = FARBE_ANZ_V : LKZ.Appearance.BackColor = FARBE_ANZ_H : iBS_SetStatusText("") : Me.Refresh()
    End Sub

End Class
