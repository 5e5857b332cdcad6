' Focus and keyboard handlers for the entry fields of this form. The first time any field gains
' focus at level 1, it switches the form to level 2 through L_SCHALTEN. If DollarStatus is then
' negative, focus is sent back to NUMMER. Each Enter handler records the field in AKT_FELD and
' highlights it. Each KeyDown handler moves focus along a fixed Up/Down/Enter chain. Each Leave
' handler restores the display colours, and some Leave and KeyDown handlers also check or adjust
' values. The handlers share ebene, DollarStatus, AKT_FELD and ASKText with the rest of the class.
Imports GL

Friend Partial Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Every Enter handler below repeats this guard. Only the first field entered while ebene is 1
    ''' calls L_SCHALTEN. Setting ebene to 2 first means later field changes skip the switch.
    ''' </summary>
    Private Sub KBEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KBEZ.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            ' A negative DollarStatus after L_SCHALTEN cancels the entry. It is reset to 0 so
            ' later checks start from zero, focus returns to NUMMER, and this field is neither
            ' marked in AKT_FELD nor highlighted.
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        ' AKT_FELD holds the name of the field being edited, as a plain string. It is set only
        ' once the level switch has gone through.
        AKT_FELD = "KBEZ"
        ' FARBE_AKT_V and FARBE_AKT_H are the foreground and background for the active field. The
        ' Leave handler swaps them back to FARBE_ANZ_V and FARBE_ANZ_H.
        Me.KBEZ.Appearance.ForeColor = FARBE_AKT_V
        Me.KBEZ.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Kurzbezeichnung für Anzeige/Druck")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up, Down and Enter move focus along the field chain, with Enter behaving like Down. Key
    ''' value 127 clicks the F7 button. Right, Left, PageDown, Home and End have empty branches, so
    ''' they only get the control's own handling. Every KeyDown handler in this class follows this
    ''' layout.
    ''' </summary>
    Private Sub KBEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KBEZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.BEZ.Focus()
            Case Keys.Down : Me.H_ME.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.H_ME.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the status text that KBEZ_Enter set.
    ''' </summary>
    Private Sub KBEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KBEZ.Leave
        Me.KBEZ.Appearance.ForeColor = FARBE_ANZ_V
        Me.KBEZ.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same entry guard and highlighting as KBEZ_Enter, but this field sets no status hint.
    ''' </summary>
    Private Sub H_ME_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "H_ME"
        Me.H_ME.Appearance.ForeColor = FARBE_AKT_V
        Me.H_ME.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down or Enter continues to KAART.
    ''' </summary>
    Private Sub H_ME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ME.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.CB_MIT_FAK.Focus()
            Case Keys.Down : Me.KAART.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.KAART.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Undoes the highlighting done in H_ME_Enter.
    ''' </summary>
    Private Sub H_ME_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Leave
        Me.H_ME.Appearance.ForeColor = FARBE_ANZ_V
        Me.H_ME.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Highlights KAART and shows the hint about assigning it to a main group.
    ''' </summary>
    Private Sub KAART_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KAART.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "KAART"
        Me.KAART.Appearance.ForeColor = FARBE_AKT_V
        Me.KAART.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Zuordnung zu einer Hauptgruppe")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down or Enter continues to KA_SUM, the field that is checked against NUMMER.
    ''' </summary>
    Private Sub KAART_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KAART.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.H_ME.Focus()
            Case Keys.Down : Me.KA_SUM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.KA_SUM.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub KAART_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KAART.Leave
        Me.KAART.Appearance.ForeColor = FARBE_ANZ_V
        Me.KAART.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Highlights KA_SUM with the main-cost-type hint.
    ''' </summary>
    Private Sub KA_SUM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA_SUM.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "KA_SUM"
        Me.KA_SUM.Appearance.ForeColor = FARBE_AKT_V
        Me.KA_SUM.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Kostenart gehört zur Hauptkostenart...")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down or Enter continues to FELD_BEZ.
    ''' </summary>
    Private Sub KA_SUM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA_SUM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.KAART.Focus()
            Case Keys.Down : Me.FELD_BEZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.FELD_BEZ.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Checks KA_SUM against NUMMER before the field gives up its highlighting.
    ''' </summary>
    Private Sub KA_SUM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA_SUM.Leave
        ' A cost type may not name itself as its main cost type. For example, NUMMER 4100 with
        ' KA_SUM 4100 is rejected, while any different value passes.
        If Me.NUMMER.Value = Me.KA_SUM.Value Then
            ' ASKText is cleared so that no item from an earlier dialog carries over. PutItemID
            ' then fills keyed items: T0 is the message, T1 to T5 are blank, B0 is the only
            ' labelled button and BI is set to W.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Eingabe ist nicht plausibel: Kostenartnummer = Hauptkostenartennummer!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            ' DollarStatus is zeroed before ASK, so the dialog starts from a neutral status.
            DollarStatus = 0 : ASK()
            ' Focus is forced back to KA_SUM and the handler exits before the colour reset. The
            ' field therefore stays highlighted until a valid value is entered.
            Me.KA_SUM.Focus() : Exit Sub
        End If
        Me.KA_SUM.Appearance.ForeColor = FARBE_ANZ_V
        Me.KA_SUM.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Highlights FELD_BEZ with the hint about the column label for the tabular cost calculation.
    ''' </summary>
    Private Sub FELD_BEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FELD_BEZ.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "FELD_BEZ"
        Me.FELD_BEZ.Appearance.ForeColor = FARBE_AKT_V
        Me.FELD_BEZ.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Spaltenbezeichnung für die tabellarische Kostenermittlung")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down or Enter continues to FELD.
    ''' </summary>
    Private Sub FELD_BEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FELD_BEZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.KA_SUM.Focus()
            Case Keys.Down : Me.FELD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.FELD.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub FELD_BEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FELD_BEZ.Leave
        Me.FELD_BEZ.Appearance.ForeColor = FARBE_ANZ_V
        Me.FELD_BEZ.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Highlights FELD and shows the allowed column range 1 to 8 in the status text.
    ''' </summary>
    Private Sub FELD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FELD.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "FELD"
        Me.FELD.Appearance.ForeColor = FARBE_AKT_V
        Me.FELD.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Spaltennummer [1...8] für die tabellarische Kostenermittlung")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The range check below runs after the navigation Select. On Down or Enter, focus first moves
    ''' to CB_EUR, and an invalid value then pulls it back to FELD.
    ''' </summary>
    Private Sub FELD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FELD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.FELD_BEZ.Focus()
            Case Keys.Down : Me.CB_EUR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.CB_EUR.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
        ' An empty FELD is accepted, so the column number can be left unset.
        If Me.FELD.Value = "" Then Exit Sub
        ' Both comparisons are on strings. A single "5" passes, while "0" is below "1" and "9" is
        ' above "8", so both open the warning.
        If Me.FELD.Value < "1" Or Me.FELD.Value > "8" Then
            ' This builds the same one-button warning as KA_SUM_Leave, differing only in the T0
            ' text.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Eingabe ist nicht plausibel: Nur 1...8 erlaubt!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0 : ASK()
            ' Focus returns to FELD so the value can be corrected at once.
            Me.FELD.Focus() : Exit Sub
        End If
    End Sub
    Private Sub FELD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FELD.Leave
        Me.FELD.Appearance.ForeColor = FARBE_ANZ_V
        Me.FELD.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The check boxes are highlighted through their BackColor only. No foreground colour is set,
    ''' unlike the text fields.
    ''' </summary>
    Private Sub CB_EUR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EUR.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "CB_EUR"
        Me.iBS_SetStatusText("") : Me.Refresh()
        Me.CB_EUR.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down or Enter continues to CB_STD.
    ''' </summary>
    Private Sub CB_EUR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_EUR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.KBEZ.Focus()
            Case Keys.Down : Me.CB_STD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.CB_STD.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_EUR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EUR.Leave
        ' The background is reset to a fixed light grey, ARGB 255, 240, 240, 240, not FARBE_ANZ_H.
        ' The other check boxes below reuse this grey.
        Me.iBS_SetStatusText("") : Me.Refresh() : Me.CB_EUR.BackColor = Color.FromArgb(255, 240, 240, 240)
        ' After leaving, CB_STD is set to the opposite of CB_EUR. As a result, exactly one of the
        ' two is checked.
        If Me.CB_EUR.Checked = True Then
            Me.CB_STD.Checked = False : Exit Sub
        Else
            Me.CB_STD.Checked = True : Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Entry handling for CB_STD, the counterpart of CB_EUR.
    ''' </summary>
    Private Sub CB_STD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_STD.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "CB_STD"
        Me.iBS_SetStatusText("") : Me.Refresh()
        Me.CB_STD.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down or Enter continues to CB_MIT_FAK.
    ''' </summary>
    Private Sub CB_STD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_STD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.CB_EUR.Focus()
            Case Keys.Down : Me.CB_MIT_FAK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.CB_MIT_FAK.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_STD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_STD.Leave
        Me.iBS_SetStatusText("") : Me.Refresh() : Me.CB_STD.BackColor = Color.FromArgb(255, 240, 240, 240)
        ' Mirrors CB_EUR_Leave. Whichever of the two boxes was left last decides the state of the
        ' other.
        If Me.CB_STD.Checked = True Then
            Me.CB_EUR.Checked = False : Exit Sub
        Else
            Me.CB_EUR.Checked = True : Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Highlights CB_MIT_FAK and shows the hint that the factor is applied when checked.
    ''' </summary>
    Private Sub CB_MIT_FAK_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_MIT_FAK.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "CB_MIT_FAK"
        Me.iBS_SetStatusText("Aktiviert: Der Ansatz des Faktors wird berücksichtigt")
        Me.Refresh()
        Me.CB_MIT_FAK.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down or Enter continues to CB_MIT_LEI.
    ''' </summary>
    Private Sub CB_MIT_FAK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_MIT_FAK.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.CB_STD.Focus()
            Case Keys.Down : Me.CB_MIT_LEI.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.CB_MIT_LEI.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Only the status text and the grey background are restored. No value is changed.
    ''' </summary>
    Private Sub CB_MIT_FAK_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_MIT_FAK.Leave
        Me.iBS_SetStatusText("") : Me.Refresh() : Me.CB_MIT_FAK.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Highlights CB_MIT_LEI and shows the hint about the performance rate.
    ''' </summary>
    Private Sub CB_MIT_LEI_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_MIT_LEI.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "CB_MIT_LEI"
        Me.iBS_SetStatusText("Aktiviert: Der Leistungsansatz wird berücksichtigt")
        Me.Refresh()
        Me.CB_MIT_LEI.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down or Enter continues to CB_P03.
    ''' </summary>
    Private Sub CB_MIT_LEI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_MIT_LEI.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.CB_MIT_FAK.Focus()
            Case Keys.Down : Me.CB_P03.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.CB_P03.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_MIT_LEI_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_MIT_LEI.Leave
        Me.iBS_SetStatusText("") : Me.Refresh() : Me.CB_MIT_LEI.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Highlights CB_P03 and shows the hint about listing surcharges on the EFB 1a sheet.
    ''' </summary>
    Private Sub CB_P03_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_P03.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "CB_P03"
        Me.iBS_SetStatusText("Aktiviert: Die Zuschläge dieser Kostenart werden im EFB 1a Blatt ausgewiesen!")
        Me.Refresh()
        Me.CB_P03.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down or Enter continues to CB_BGK.
    ''' </summary>
    Private Sub CB_P03_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_P03.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.CB_MIT_LEI.Focus()
            Case Keys.Down : Me.CB_BGK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.CB_BGK.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_P03_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_P03.Leave
        Me.iBS_SetStatusText("") : Me.Refresh() : Me.CB_P03.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    ''' <summary>
    ''' LB_PRO, SK_PRO and LN_PRO are hidden first, so they stay hidden unless the condition below
    ''' holds.
    ''' </summary>
    Private Sub CB_P03_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_P03.Click
        Me.LB_PRO.Visible = False : Me.SK_PRO.Visible = False : Me.LN_PRO.Visible = False
        ' The three controls are shown only when CB_P03 and CB_STD are both checked. If CB_EUR is
        ' chosen, they remain hidden even with CB_P03 checked.
        If Me.CB_P03.Checked = True And Me.CB_STD.Checked = True Then
            Me.LB_PRO.Visible = True : Me.SK_PRO.Visible = True : Me.LN_PRO.Visible = True
        End If
    End Sub

    Private Sub CB_BGK_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_BGK.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        ' AKT_FELD is set to "BGK", not "CB_BGK". Any code comparing AKT_FELD must use that exact
        ' string.
        AKT_FELD = "BGK"
        Me.iBS_SetStatusText("Aktiviert: Bei der BGK Umlage wird diese Kostenart ausgeschlossen.")
        Me.CB_BGK.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down or Enter continues to KFAK.
    ''' </summary>
    Private Sub CB_BGK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_BGK.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.CB_P03.Focus()
            Case Keys.Down : Me.KFAK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.KFAK.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Clears the BGK hint and resets the grey background.
    ''' </summary>
    Private Sub CB_BGK_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_BGK.Leave
        Me.iBS_SetStatusText("") : Me.Refresh()
        Me.CB_BGK.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Highlights KFAK with the hint about the correction factor for net costs.
    ''' </summary>
    Private Sub KFAK_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KFAK.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "KFAK"
        Me.KFAK.Appearance.ForeColor = FARBE_AKT_V
        Me.KFAK.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Korrekturfaktor für Nettokosten")
        Me.Refresh()
    End Sub
    Private Sub KFAK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KFAK.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.CB_BGK.Focus()
            ' ML is reached only when CB_STD is checked. Otherwise focus skips ML and goes
            ' straight to ZFAK.
            Case Keys.Down : If Me.CB_STD.Checked = True Then Me.ML.Focus() Else Me.ZFAK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : If Me.CB_STD.Checked = True Then Me.ML.Focus() Else Me.ZFAK.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub KFAK_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KFAK.Leave
        ' The entry is parsed by iBSDec and written back with six decimals in the current culture.
        ' For example, 1.05 is shown as 1.050000, and 2 as 2.000000.
        Me.KFAK.Value = iBSDec(Me.KFAK.Value).ToString("#0.000000")
        Me.KFAK.Appearance.ForeColor = FARBE_ANZ_V
        Me.KFAK.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("") : Me.Refresh()
    End Sub

    ''' <summary>
    ''' Highlights ML with the hint for the net average wage.
    ''' </summary>
    Private Sub ML_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ML.Enter
        If ebene = 1 Then
            ebene = 2 : L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus() : Exit Sub
            End If
        End If
        AKT_FELD = "ML"
        Me.ML.Appearance.ForeColor = FARBE_AKT_V
        Me.ML.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Mittellohn Netto")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up goes back to KFAK, and Down or Enter goes to ZFAK.
    ''' </summary>
    Private Sub ML_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ML.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Me.KFAK.Focus()
            Case Keys.Down : Me.ZFAK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Me.ZFAK.Focus()
            Case 127 : Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub ML_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ML.Leave
        ' The value is rewritten with exactly two decimals. For example, 42.5 becomes 42.50, and
        ' 1234.5 becomes 1234.50, because the pattern still prints every integer digit.
        Me.ML.Value = iBSDec(Me.ML.Value).ToString("##0.00")
        Me.ML.Appearance.ForeColor = FARBE_ANZ_V
        Me.ML.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("") : Me.Refresh()
    End Sub

End Class
