' Turns a column of XRechnung contact, contract and bank-number fields into a keyboard-driven
' input chain with focus highlighting and status help. The vertical order is Leitweg_ID,
' Bestellnummer, Vertragsnummer, Ansprechpartner, Telefon, eMail, Ansprechpartner_AG, Telefon_AG,
' eMail_AG, BANR, F8; Up moves one step back, and Down or Enter moves one step forward. Each Enter
' handler switches ebene from 1 to 2 and calls L_SCHALTEN, but only on the first entry; it then
' highlights the field, shows its hint, and stores a field label in AKT_FELD. Each Leave handler
' restores the colours and clears the hint. BANR is checked against the BANKNR column of the BAANZ
' grid, and an unknown number is rejected before focus can stay away.
Imports Infragistics.Win

Partial Class KABKT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Up goes back to Leitweg_ID, which lies above this chain; Down and Enter both go to
    ''' Vertragsnummer.
    ''' </summary>
    Private Sub Bestellnummer_KeyDown(sender As Object, e As KeyEventArgs) Handles Bestellnummer.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Leitweg_ID.Focus()
            Case Keys.Down
                Vertragsnummer.Focus()
            Case Keys.Right
            ' Right, Left, PageDown, Home and End are listed but do nothing here, and e.Handled is
            ' never set, so the control still gets its own default handling for these keys.
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Vertragsnummer.Focus()
            ' F16 raises the Click event of F7 through PerformClick, so the F7 click code runs
            ' without leaving the field; every field in this file does the same.
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Every Leave handler uses the FARBE_ANZ_V/FARBE_ANZ_H pair, while the Enter handlers use
    ''' FARBE_AKT_V/FARBE_AKT_H, so only the focused field carries the second pair.
    ''' </summary>
    Private Sub Bestellnummer_Leave(sender As Object, e As EventArgs) Handles Bestellnummer.Leave
        Bestellnummer.Appearance.ForeColor = FARBE_ANZ_V
        Bestellnummer.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub Vertragsnummer_Enter(sender As Object, e As EventArgs) Handles Vertragsnummer.Enter
        ' The ebene test makes L_SCHALTEN run once, when the first field of this chain is entered;
        ' later entries find ebene already at 2 and skip the call.
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        Vertragsnummer.Appearance.ForeColor = FARBE_AKT_V
        Vertragsnummer.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Vertragsnummer des AG für XRechnungen.")
        ' Refresh repaints at once, so the new colours and status text show before the handler
        ' returns.
        Refresh()
        ' AKT_FELD gets a label string, which for the AG fields differs from the control name, so
        ' any code that compares it must use these exact texts.
        AKT_FELD = "Vertragsnummer"
    End Sub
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
        Refresh()
    End Sub

    Private Sub Ansprechpartner_Enter(sender As Object, e As EventArgs) Handles Ansprechpartner.Enter
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        Ansprechpartner.Appearance.ForeColor = FARBE_AKT_V
        Ansprechpartner.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Ansprechpartner des Bieters (AN) für XRechnungen.")
        Refresh()
        AKT_FELD = "Ansprechpartner"
    End Sub
    Private Sub Ansprechpartner_KeyDown(sender As Object, e As KeyEventArgs) Handles Ansprechpartner.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Vertragsnummer.Focus()
            Case Keys.Down
                Telefon.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Telefon.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub Ansprechpartner_Leave(sender As Object, e As EventArgs) Handles Ansprechpartner.Leave
        Ansprechpartner.Appearance.ForeColor = FARBE_ANZ_V
        Ansprechpartner.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub Telefon_Enter(sender As Object, e As EventArgs) Handles Telefon.Enter
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        Telefon.Appearance.ForeColor = FARBE_AKT_V
        Telefon.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Telefonnummer des Ansprechpartner des Bieters (AN) für XRechnungen.")
        Refresh()
        AKT_FELD = "Telefon"
    End Sub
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
        Refresh()
    End Sub

    Private Sub eMail_Enter(sender As Object, e As EventArgs) Handles eMail.Enter
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        eMail.Appearance.ForeColor = FARBE_AKT_V
        eMail.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("eMail des Ansprechpartner des Bieters (AN) für XRechnungen.")
        Refresh()
        AKT_FELD = "eMail"
    End Sub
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
        Refresh()
    End Sub

    ''' <summary>
    ''' The second group of three fields (Ansprechpartner_AG, Telefon_AG, eMail_AG) follows the same
    ''' enter, key and leave pattern as the bidder fields above it.
    ''' </summary>
    Private Sub Ansprechpartner_AG_Enter(sender As Object, e As EventArgs) Handles Ansprechpartner_AG.Enter
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        Ansprechpartner_AG.Appearance.ForeColor = FARBE_AKT_V
        Ansprechpartner_AG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Ansprechpartner des Auftraggebers (AG) für XRechnungen.")
        Refresh()
        ' Here the label has the form "Ansprechpartner (AG)" with a space and brackets, not the
        ' control name Ansprechpartner_AG.
        AKT_FELD = "Ansprechpartner (AG)"
    End Sub
    Private Sub Ansprechpartner_AG_KeyDown(sender As Object, e As KeyEventArgs) Handles Ansprechpartner_AG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                eMail.Focus()
            Case Keys.Down
                Telefon_AG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Telefon_AG.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub Ansprechpartner_AG_Leave(sender As Object, e As EventArgs) Handles Ansprechpartner_AG.Leave
        Ansprechpartner_AG.Appearance.ForeColor = FARBE_ANZ_V
        Ansprechpartner_AG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub Telefon_AG_Enter(sender As Object, e As EventArgs) Handles Telefon_AG.Enter
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        Telefon_AG.Appearance.ForeColor = FARBE_AKT_V
        Telefon_AG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Telefonnummer des Ansprechpartner des Auftraggebers (AG) für XRechnungen.")
        Refresh()
        AKT_FELD = "Telefon (AG)"
    End Sub
    Private Sub Telefon_AG_KeyDown(sender As Object, e As KeyEventArgs) Handles Telefon_AG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Ansprechpartner_AG.Focus()
            Case Keys.Down
                eMail_AG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                eMail_AG.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub Telefon_AG_Leave(sender As Object, e As EventArgs) Handles Telefon_AG.Leave
        Telefon_AG.Appearance.ForeColor = FARBE_ANZ_V
        Telefon_AG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub eMail_AG_Enter(sender As Object, e As EventArgs) Handles eMail_AG.Enter
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        eMail_AG.Appearance.ForeColor = FARBE_AKT_V
        eMail_AG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("eMail des Ansprechpartner des Auftraggebers (AG) für XRechnungen.")
        Refresh()
        AKT_FELD = "eMail (AG)"
    End Sub
    Private Sub eMail_AG_KeyDown(sender As Object, e As KeyEventArgs) Handles eMail_AG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Telefon_AG.Focus()
            Case Keys.Down
                ' From the last AG field, Down and Enter move into the bank number field BANR.
                BANR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                BANR.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub eMail_AG_Leave(sender As Object, e As EventArgs) Handles eMail_AG.Leave
        eMail_AG.Appearance.ForeColor = FARBE_ANZ_V
        eMail_AG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Entering BANR also shows the BAANZ grid and moves its active row to the bank that is already
    ''' entered, if one is set.
    ''' </summary>
    Private Sub BANR_Enter(sender As Object, e As EventArgs) Handles BANR.Enter
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        BAANZ.Visible = True
        BANR.Appearance.ForeColor = FARBE_AKT_V
        BANR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Bankverbindung für die XRechnung.")
        Refresh()
        AKT_FELD = "BANR"
        ' An empty BANR leaves the grid's active row as it is; only a set value starts the search.
        If BANR.Value = Nothing Then
        Else
            Dim Zeile As UltraWinGrid.UltraGridRow
            For Each Zeile In BAANZ.Rows
                ' The match compares both values as text, so a value of 12 matches a cell holding
                ' 12; the loop stops at the first match, so with duplicate BANKNR entries the
                ' earliest row becomes active.
                If Zeile.Cells("BANKNR").Value.ToString = BANR.Value.ToString Then
                    Zeile.Activated = True
                    Exit Sub
                End If
            Next Zeile
        End If
    End Sub
    Private Sub BANR_KeyDown(sender As Object, e As KeyEventArgs) Handles BANR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                eMail_AG.Focus()
            Case Keys.Down
                ' Down and Enter leave the chain by focusing F8, so Enter on the bank number never
                ' wraps back to the top.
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
    ''' Leaving BANR checks the entered number: an empty value is allowed, a number found in BAANZ
    ''' becomes the active row, and any other value is rejected.
    ''' </summary>
    Private Sub BANR_Leave(sender As Object, e As EventArgs) Handles BANR.Leave
        BANR.Appearance.ForeColor = FARBE_ANZ_V
        BANR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        ' The empty check sits in a Try because the comparison itself can throw for some values;
        ' in that case the catch sets BANR to 0 and skips the lookup and message.
        Try
            If BANR.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            BANR.Value = 0
            Exit Sub
        End Try

        ' This is the same search as in BANR_Enter; a match activates the row and returns early,
        ' so the message below is reached only when no row's BANKNR text equals the entry.
        Dim Zeile As UltraWinGrid.UltraGridRow
        For Each Zeile In BAANZ.Rows
            If Zeile.Cells("BANKNR").Value.ToString = BANR.Value.ToString Then
                Zeile.Activated = True
                Exit Sub
            End If
        Next Zeile

        ' ASKText is built from empty and then filled by PutItemID with the keys T0 to T5, B0 to
        ' B5 and BI; only T0 has a text, B0 is "OK" and BI is "F", and the other keys are set
        ' empty.
        ASKText = ""
        GL.UFModule.PutItemID(ASKText, "T0", "Die eingegebene Bank ist nicht vorhanden")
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
        GL.UFModule.PutItemID(ASKText, "BI", "F")
        ' DollarStatus is reset to 0 just before ASK runs.
        DollarStatus = 0
        ASK()
        ' After the message the entry is cleared and focus returns to BANR, which fires BANR_Enter
        ' again; because the value is now empty, that pass only shows the grid and skips the
        ' search.
        BANR.Value = Nothing
        BANR.Focus()
    End Sub

End Class
