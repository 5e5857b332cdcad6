' Event handlers for one input form: three bank-key fields, a row of option checkboxes and the
' additional text fields. Each field follows the same cycle: Enter shows only the lookup grid that
' fits the field (BAANZ for bank keys, none otherwise), highlights the field, puts a hint in the
' status bar and records the field name in AKT_FELD. KeyDown moves focus along a fixed chain of
' neighbouring fields. Leave restores the colors and, for the bank keys, checks the entered value
' against the rows of BAANZ; an unknown key is reported through ASKText and ASK(), then cleared.
' The handlers share AKT_FELD, ASKText, DollarStatus and the visibility of the seven grids.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Checks the bank key when focus leaves BANR. An empty value is accepted. A value that matches
    ''' a BANKNR cell in BAANZ activates that row. Any other value triggers a message, and the field
    ''' is cleared and refocused.
    ''' </summary>
    Private Sub BANR_Leave(sender As System.Object, e As System.EventArgs) Handles BANR.Leave
        ' Bankschlüssel
        BANR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BANR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ' Refresh repaints the form at once, so the restored colors and the cleared status bar are
        ' visible before the lookup and any message box.
        iBS_SetStatusText("")
        Refresh()

        Try
            ' An empty field ends the check without a lookup. With a late-bound Object compare, a
            ' numeric 0 also compares equal to Nothing, so 0 passes here as well.
            If BANR.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            ' If the comparison with Nothing throws, the value is replaced by 0 and the lookup is
            ' skipped. By the rule above, 0 then passes this check on the next leave.
            BANR.Value = 0
            Exit Sub
        End Try
        Dim Zeile As UltraGridRow
        ' Both sides are compared as strings, so a numeric cell value 12 and a field value "12"
        ' match whatever their types are. The first match is activated and Exit Sub skips the
        ' error message.
        For Each Zeile In BAANZ.Rows
            If Zeile.Cells("BANKNR").Value.ToString = BANR.Value.ToString Then
                Zeile.Activated = True
                Exit Sub
            End If
        Next Zeile
        ' No row matched. ASKText is emptied and filled key by key. Only T0 (the message) and B0
        ' ("OK") get content, and every other T and B key is set explicitly to an empty string.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegeben Bank ist nicht vorhanden")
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
        ' DollarStatus is set to 0 just before ASK(). ASK() takes no parameters, so the state it
        ' works from must be in place before the call.
        DollarStatus = 0
        ASK()
        ' Clearing the value and returning focus keeps the user in the field until it holds a
        ' known bank or stays empty. The cleared value passes the Nothing check on the next leave.
        BANR.Value = Nothing
        Me.BANR.Focus()
    End Sub

    ''' <summary>
    ''' On entering BANR2, BAANZ becomes the only visible grid, so the user can look up bank keys.
    ''' The field is highlighted and, if it already holds a key, the matching row is preselected.
    ''' </summary>
    Private Sub BANR2_Enter(sender As System.Object, e As System.EventArgs) Handles BANR2.Enter
        ' Bankschlüssel
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Show()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        BANR2.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BANR2.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Schlüssel Bankverbindung")
        Refresh()
        ' AKT_FELD holds the name of the active field as a string. Every Enter handler in this
        ' file writes the control's own name, so keep the string equal to the control name.
        AKT_FELD = "BANR2"
        If BANR2.Value = Nothing Then
            Exit Sub
        End If
        Dim Zeile As UltraGridRow
        ' Only preselects the row; unlike Leave, no message appears when no row matches. Exit For
        ' stops at the first match.
        For Each Zeile In BAANZ.Rows
            If Zeile.Cells("BANKNR").Value.ToString = BANR2.Value.ToString Then
                Zeile.Activated = True
                Exit For
            End If
        Next Zeile
    End Sub

    ''' <summary>
    ''' Up (38) goes to BANR, while Down (40) and Enter (13) go to BANR3. Key value 127 clicks F7.
    ''' Right, left, page down, home and end (39, 37, 34, 36, 35) are matched but do nothing, and
    ''' other keys are not handled here.
    ''' </summary>
    Private Sub BANR2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles BANR2.KeyDown
        Select Case e.KeyValue
            Case 38
                BANR.Focus()
            Case 40
                BANR3.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                BANR3.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' Same check as BANR_Leave, applied to BANR2: empty passes, an exception resets the value to
    ''' 0, a match activates the BAANZ row, and anything else gets the message, is cleared and is
    ''' refocused. Keep the three copies in step when changing one.
    ''' </summary>
    Private Sub BANR2_Leave(sender As System.Object, e As System.EventArgs) Handles BANR2.Leave
        ' Bankschlüssel
        BANR2.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BANR2.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try
            If BANR2.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            BANR2.Value = 0
            Exit Sub
        End Try
        Dim Zeile As UltraGridRow
        For Each Zeile In BAANZ.Rows
            If Zeile.Cells("BANKNR").Value.ToString = BANR2.Value.ToString Then
                Zeile.Activated = True
                Exit Sub
            End If
        Next Zeile
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegeben Bank ist nicht vorhanden")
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
        BANR2.Value = Nothing
        Me.BANR2.Focus()
    End Sub

    ''' <summary>
    ''' Same as BANR2_Enter for the third bank key: only BAANZ is shown, the field is highlighted,
    ''' AKT_FELD is set and any existing key is preselected in the grid.
    ''' </summary>
    Private Sub BANR3_Enter(sender As System.Object, e As System.EventArgs) Handles BANR3.Enter
        ' Bankschlüssel
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Show()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        BANR3.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BANR3.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Schlüssel Bankverbindung")
        Refresh()
        AKT_FELD = "BANR3"
        If BANR3.Value = Nothing Then
            Exit Sub
        End If
        Dim Zeile As UltraGridRow
        For Each Zeile In BAANZ.Rows
            If Zeile.Cells("BANKNR").Value.ToString = BANR3.Value.ToString Then
                Zeile.Activated = True
                Exit For
            End If
        Next Zeile
    End Sub

    ''' <summary>
    ''' BANR3 ends the bank block. Up returns to BANR2, while Down and Enter move on to BREITENGRAD;
    ''' 127 again clicks F7.
    ''' </summary>
    Private Sub BANR3_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles BANR3.KeyDown
        Select Case e.KeyValue
            Case 38
                BANR2.Focus()
            Case 40
                BREITENGRAD.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                BREITENGRAD.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' Same validation as the other two bank keys: an unknown BANR3 value gets the message, is
    ''' cleared and is refocused.
    ''' </summary>
    Private Sub BANR3_Leave(sender As System.Object, e As System.EventArgs) Handles BANR3.Leave
        ' Bankschlüssel
        BANR3.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BANR3.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Try
            If BANR3.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            BANR3.Value = 0
            Exit Sub
        End Try
        Dim Zeile As UltraGridRow
        For Each Zeile In BAANZ.Rows
            If Zeile.Cells("BANKNR").Value.ToString = BANR3.Value.ToString Then
                Zeile.Activated = True
                Exit Sub
            End If
        Next Zeile
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegeben Bank ist nicht vorhanden")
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
        BANR3.Value = Nothing
        Me.BANR3.Focus()
    End Sub

    ''' <summary>
    ''' Checkboxes have no lookup grid, so all seven grids are hidden. The highlight goes to
    ''' BackColor directly, not to Appearance as with the text fields.
    ''' </summary>
    Private Sub CB_P13_Enter(sender As System.Object, e As System.EventArgs) Handles CB_P13.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        iBS_SetStatusText("Aktiviert: Die Umsatzsteuer wird für diese Rechnung auf Null gesetzt " & "[§13b UStG]")
        Refresh()
        AKT_FELD = "CB_P13"
        CB_P13.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Checkbox chain: Up goes back to CB_KAT, while Down and Enter go forward to CB_P14.
    ''' </summary>
    Private Sub CB_P13_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_P13.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_KAT.Focus()
            Case 40
                CB_P14.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_P14.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' Restores a fixed opaque light gray, ARGB(255, 240, 240, 240), rather than the BAR_Global
    ''' display colors used by the text fields. A change of the color scheme has to be made here
    ''' separately; the CType pairs just yield the plain integers.
    ''' </summary>
    Private Sub CB_P13_Leave(sender As System.Object, e As System.EventArgs) Handles CB_P13.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_P13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same pattern as CB_P13_Enter: all grids are hidden, the hint describes the effect of the
    ''' checked box, and the field is recorded and highlighted.
    ''' </summary>
    Private Sub CB_P14_Enter(sender As System.Object, e As System.EventArgs) Handles CB_P14.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        iBS_SetStatusText("Aktiviert: Der Text für das Schwarzarbeitsbekämpfungsgesetz nach §14b wird gedruckt")
        Refresh()
        AKT_FELD = "CB_P14"
        CB_P14.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_P13, while Down and Enter go to CB_AULO.
    ''' </summary>
    Private Sub CB_P14_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_P14.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_P13.Focus()
            Case 40
                CB_AULO.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_AULO.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' Resets to the same fixed gray as the other checkboxes.
    ''' </summary>
    Private Sub CB_P14_Leave(sender As System.Object, e As System.EventArgs) Handles CB_P14.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_P14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same Enter pattern. The status hint is built from three concatenated literals.
    ''' </summary>
    Private Sub CB_AULO_Enter(sender As System.Object, e As System.EventArgs) Handles CB_AULO.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        iBS_SetStatusText("Aktiviert: Ausgabe der Lohnsumme auf der Rechnung. Die Zeichenkette mit der " & "Lohnsumme [in EUR] wird in der Druckgruppe '350' der Rechnung in der Variablen 'F045' " & "zur Verfügung gestellt")
        Refresh()
        AKT_FELD = "CB_AULO"
        CB_AULO.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_P14, while Down and Enter go to CB_UE_FIBU.
    ''' </summary>
    Private Sub CB_AULO_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_AULO.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_P14.Focus()
            Case 40
                CB_UE_FIBU.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_UE_FIBU.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_AULO_Leave(sender As System.Object, e As System.EventArgs) Handles CB_AULO.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_AULO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same Enter pattern for the checkbox about taking over invoices and down payments.
    ''' </summary>
    Private Sub CB_UE_FIBU_Enter(sender As System.Object, e As System.EventArgs) Handles CB_UE_FIBU.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        iBS_SetStatusText("Aktiviert: Rechnungen und Anzahlungen werden aus der IBS-Finanzbuchhaltung " & "übernommen")
        Refresh()
        AKT_FELD = "CB_UE_FIBU"
        CB_UE_FIBU.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_AULO, while Down and Enter go to CB_KZ_SOLL_BEBU.
    ''' </summary>
    Private Sub CB_UE_FIBU_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_UE_FIBU.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_AULO.Focus()
            Case 40
                CB_KZ_SOLL_BEBU.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                CB_KZ_SOLL_BEBU.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_UE_FIBU_Leave(sender As System.Object, e As System.EventArgs) Handles CB_UE_FIBU.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_UE_FIBU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Same Enter pattern for the checkbox that passes planned costs on.
    ''' </summary>
    Private Sub CB_KZ_SOLL_BEBU_Enter(sender As System.Object, e As System.EventArgs) Handles CB_KZ_SOLL_BEBU.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        iBS_SetStatusText("Aktiviert: Die Sollkosten für dieses Projekt werden an die Betriebsbuchhaltung " & "überstellt [=Variante 795 Sollkosten]")
        Refresh()
        AKT_FELD = "CB_KZ_SOLL_BEBU"
        CB_KZ_SOLL_BEBU.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Last checkbox of the chain. Up goes back to CB_UE_FIBU, while Down and Enter leave the block
    ''' for KOSTENSTELLE.
    ''' </summary>
    Private Sub CB_KZ_SOLL_BEBU_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_KZ_SOLL_BEBU.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_UE_FIBU.Focus()
            Case 40
                KOSTENSTELLE.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                KOSTENSTELLE.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub CB_KZ_SOLL_BEBU_Leave(sender As System.Object, e As System.EventArgs) Handles CB_KZ_SOLL_BEBU.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_KZ_SOLL_BEBU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Text fields also hide every grid. Their highlight goes through Appearance with the
    ''' BAR_Global active colors.
    ''' </summary>
    Private Sub AD_TEXT1_Enter(sender As System.Object, e As System.EventArgs) Handles AD_TEXT1.Enter
        ' 50 stellige Zusatztext 1 wird vorbereitet

        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        AD_TEXT1.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        AD_TEXT1.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        ' ChrW(252) supplies the ü of "für" inside the literal.
        iBS_SetStatusText("Zusatztext 1 [50 Stellen] f" & ChrW(252) & "r den Ausdruck auf Rechnungen, z.B. Bestellnummer... oder Angeboten")
        Refresh()
        AKT_FELD = "AD_TEXT1"
    End Sub

    ''' <summary>
    ''' Up goes to LKZ, while Down and Enter go to AD_TEXT2.
    ''' </summary>
    Private Sub AD_TEXT1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles AD_TEXT1.KeyDown
        Select Case e.KeyValue
            Case 38
                LKZ.Focus()
            Case 40
                AD_TEXT2.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                AD_TEXT2.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub AD_TEXT1_Leave(sender As System.Object, e As System.EventArgs) Handles AD_TEXT1.Leave
        ' Reset Colors to Standard
        AD_TEXT1.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        AD_TEXT1.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Each change replaces the Enter hint with a character count of 50 - TextLength. For example,
    ''' 12 typed characters show "noch 38 … [12 Zeichen bisher]". The count is not clamped here, so
    ''' more than 50 characters would show a negative figure. Leave clears the message.
    ''' </summary>
    Private Sub AD_TEXT1_TextChanged(sender As System.Object, e As System.EventArgs) Handles AD_TEXT1.TextChanged
        iBS_SetStatusText("Es k" & ChrW(246) & "nnen noch " & (50 - AD_TEXT1.TextLength) & " Zeichen eingegeben werden " & "[" & AD_TEXT1.TextLength & " Zeichen bisher].")
    End Sub

    ''' <summary>
    ''' Same as AD_TEXT1_Enter for the second additional text.
    ''' </summary>
    Private Sub AD_TEXT2_Enter(sender As System.Object, e As System.EventArgs) Handles AD_TEXT2.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        AD_TEXT2.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        AD_TEXT2.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Zusatztext 2 [50 Stellen] f" & ChrW(252) & "r den Ausdruck auf Rechnungen, z.B. Bestellnummer... oder Angeboten")
        Refresh()
        AKT_FELD = "AD_TEXT2"
    End Sub

    ''' <summary>
    ''' Up goes to AD_TEXT1, while Down and Enter go to AD_TEXT3.
    ''' </summary>
    Private Sub AD_TEXT2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles AD_TEXT2.KeyDown
        Select Case e.KeyValue
            Case 38
                AD_TEXT1.Focus()
            Case 40
                AD_TEXT3.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                AD_TEXT3.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub AD_TEXT2_Leave(sender As System.Object, e As System.EventArgs) Handles AD_TEXT2.Leave
        ' Reset Colors to Standard
        AD_TEXT2.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        AD_TEXT2.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Same count as for AD_TEXT1: for example, 50 characters show 0 remaining.
    ''' </summary>
    Private Sub AD_TEXT2_TextChanged(sender As System.Object, e As System.EventArgs) Handles AD_TEXT2.TextChanged
        iBS_SetStatusText("Es k" & ChrW(246) & "nnen noch " & (50 - AD_TEXT2.TextLength) & " Zeichen eingegeben werden " & "[" & AD_TEXT2.TextLength & " Zeichen bisher].")
    End Sub

    ''' <summary>
    ''' Same Enter pattern for the third additional text.
    ''' </summary>
    Private Sub AD_TEXT3_Enter(sender As System.Object, e As System.EventArgs) Handles AD_TEXT3.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        AD_TEXT3.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        AD_TEXT3.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Zusatztext 3 [50 Stellen] f" & ChrW(252) & "r den Ausdruck auf Rechnungen, z.B. Bestellnummer... oder Angeboten")
        Refresh()
        AKT_FELD = "AD_TEXT3"
    End Sub

    ''' <summary>
    ''' Up goes to AD_TEXT2, while Down and Enter go to AD_TEXT4; 127 clicks F7 as in every other
    ''' field.
    ''' </summary>
    Private Sub AD_TEXT3_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles AD_TEXT3.KeyDown
        Select Case e.KeyValue
            Case 38
                AD_TEXT2.Focus()
            Case 40
                AD_TEXT4.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                AD_TEXT4.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

End Class
