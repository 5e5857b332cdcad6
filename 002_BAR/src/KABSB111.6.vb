Imports Infragistics.Win.UltraWinGrid

Partial Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "MW01"
    ''' <summary>
    ''' Records MW01 and line "1" as the focused field in shared form state. It then highlights the
    ''' field with fixed Firebrick on FloralWhite colours set directly on the control, not through
    ''' Appearance with the FARBE_AKT colours that the editor fields use.
    ''' </summary>
    Private Sub MW01_Enter(sender As Object, e As EventArgs) Handles MW01.Enter
        AKT_FELD = "MW01"
        AKT_ZEILE = "1"
        With MW01
            .ForeColor = Color.Firebrick
            .BackColor = Color.FloralWhite
        End With
        iBS_SetStatusText("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer")
        ' Refresh repaints the form at once, so the new colours and status hint are visible before
        ' the handler returns.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up and Down step through a fixed field chain, Return behaves like Down, and F16 fires the F7
    ''' button's click. Each Focus call raises Leave on this field and Enter on the target, so
    ''' colours, status text and AKT_FELD follow the move without further code here.
    ''' </summary>
    Private Sub MW01_KeyDown(sender As Object, e As KeyEventArgs) Handles MW01.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                NL_ZWI01.Focus()
            Case vbKeyDown
                NL_FRE01.Focus()
            ' Right, Left, PageDown, Home and End are matched but do nothing here. Because
            ' e.Handled is never set, the control still handles these keys itself.
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                NL_FRE01.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    ''' <summary>
    ''' Undoes what Enter set: FARBE_ANZ_V text on a Silver background and an empty status line, the
    ''' resting look shared by all toggle-style fields in this file.
    ''' </summary>
    Private Sub MW01_Leave(sender As Object, e As EventArgs) Handles MW01.Leave
        With MW01
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = Color.Silver
        End With
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "NL_FRE01"
    ''' <summary>
    ''' Same highlight pattern as MW01. The hint explains that this flag lets an entered discount
    ''' take effect when invoices are written.
    ''' </summary>
    Private Sub NL_FRE01_Enter(sender As Object, e As EventArgs) Handles NL_FRE01.Enter
        AKT_FELD = "NL_FRE01"
        AKT_ZEILE = "1"
        With NL_FRE01
            .ForeColor = Color.Firebrick
            .BackColor = Color.FloralWhite
        End With
        iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to MW01; Down and Return go on to NL_FAN01, the matching flag for offers.
    ''' </summary>
    Private Sub NL_FRE01_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FRE01.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                MW01.Focus()
            Case vbKeyDown
                NL_FAN01.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                NL_FAN01.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    ''' <summary>
    ''' Restores the resting colours, so only the focused field stays highlighted.
    ''' </summary>
    Private Sub NL_FRE01_Leave(sender As Object, e As EventArgs) Handles NL_FRE01.Leave
        With NL_FRE01
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = Color.Silver
        End With
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "NL_FAN01"
    Private Sub NL_FAN01_Enter(sender As Object, e As EventArgs) Handles NL_FAN01.Enter
        AKT_FELD = "NL_FAN01"
        AKT_ZEILE = "1"
        With NL_FAN01
            .ForeColor = Color.Firebrick
            .BackColor = Color.FloralWhite
        End With
        iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Angebotsschreibung berücksichtigt")
        Me.Refresh()
    End Sub

    Private Sub NL_FAN01_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FAN01.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                NL_FRE01.Focus()
            Case vbKeyDown
                AA_01.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                AA_01.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    Private Sub NL_FAN01_Leave(sender As Object, e As EventArgs) Handles NL_FAN01.Leave
        With NL_FAN01
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = Color.Silver
        End With
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "AA_01"
    ''' <summary>
    ''' Colours go through Appearance with the FARBE_AKT values. AKT_FELD is only updated after
    ''' Refresh, so the previous field name is still stored during that repaint.
    ''' </summary>
    Private Sub AA_01_Enter(sender As Object, e As EventArgs) Handles AA_01.Enter

        With AA_01.Appearance
            .ForeColor = BAR_Global.FARBE_AKT_V
            .BackColor = BAR_Global.FARBE_AKT_H
        End With
        iBS_SetStatusText("Schlüssel der Abzugsart")
        Me.Refresh()
        AKT_FELD = "AA_01"
        AKT_ZEILE = "1"
        'In der Gridzelle markieren
        If AA_01.Value = Nothing Then Return
        ' Linear search over the ABANZ rows that compares the text of the NUMMER cell with the
        ' text of the key. The first match is activated so the grid shows the chosen entry.
        ' Comparing text means a key of 3 matches a cell showing "3" but not "03". When nothing
        ' matches, the grid is left unchanged and no message appears on entry.
        For Each R As UltraGridRow In ABANZ.Rows
            'Zeile in der Zelle markieren'
            If R.Cells("NUMMER").Value.ToString = AA_01.Value.ToString Then
                R.Activated = True
                Exit For
            End If
        Next R

    End Sub

    Private Sub AA_01_KeyDown(sender As Object, e As KeyEventArgs) Handles AA_01.KeyDown

        Select Case e.KeyValue
            Case vbKeyUp
                NL_FAN01.Focus()
            Case vbKeyDown
                NL_BEZ01.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                NL_BEZ01.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select

    End Sub

    ''' <summary>
    ''' Validates the key when focus leaves. An empty or zero key is accepted without a lookup. A
    ''' key found in ABANZ activates its row. Any other key raises a message and sends the user back
    ''' into the field.
    ''' </summary>
    Private Sub AA_01_Leave(sender As Object, e As EventArgs) Handles AA_01.Leave

        With AA_01.Appearance
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = BAR_Global.FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Me.Refresh()
        'In der Gridzelle markieren
        Try
            If AA_01.Value = Nothing Or AA_01.Value = 0 Then Return
        Catch ex As Exception
            AA_01.Value = 0
            Return
        End Try
        ' Same search as on Enter, but it returns on a match, so only a key with no matching
        ' NUMMER reaches the message below.
        For Each R As UltraGridRow In ABANZ.Rows
            'Zeile in der Zelle markieren'
            If R.Cells("NUMMER").Value.ToString = AA_01.Value.ToString Then
                R.Activated = True
                Return
            End If
        Next R

        'Keine Eintrag gefunden
        BAR_Global.ASKText = ""
        ' ASKText is filled item by item: T0 carries the only text line and B0 the only button
        ' label, OK. T1 to T5 and B1 to B5 are set empty, which leaves one message line and one
        ' button. BI is passed as given.
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Der eingegebene Abzugsartschlüssel ist nicht vorhanden")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
        BAR_Global.DollarStatus = 0                 'Die Eingabe erfolgt im Formular, der Rückgabestring ist definiert
        ' After BAR_Subs.ASK returns, the rejected key is cleared and focus is forced back, so a
        ' user cannot leave AA_01 with a key missing from ABANZ.
        BAR_Subs.ASK()
        AA_01.Value = Nothing
        ' Focusing from inside Leave runs AA_01_Enter again. Because Value was just cleared, that
        ' handler returns before its grid search.
        AA_01.Focus()

    End Sub
#End Region

#Region "NL_BEZ02"
    Private Sub NL_BEZ02_Enter(sender As Object, e As EventArgs) Handles NL_BEZ02.Enter
        AKT_FELD = "NL_BEZ02"
        AKT_ZEILE = "2"
        With NL_BEZ02.Appearance
            .ForeColor = BAR_Global.FARBE_AKT_V
            .BackColor = BAR_Global.FARBE_AKT_H
        End With
        iBS_SetStatusText("Bezeichnung für den Nachlaß/Zulage")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Unlike most fields in this file, Tab is handled here as well and moves to NL_PRO02, just
    ''' like Down and Return.
    ''' </summary>
    Private Sub NL_BEZ02_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_BEZ02.KeyDown

        Select Case e.KeyValue
            Case vbKeyUp
                NL_BEZ01.Focus()
            Case vbKeyDown
                NL_PRO02.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyTab
                NL_PRO02.Focus()
            Case vbKeyReturn
                NL_PRO02.Focus()

            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    Private Sub NL_BEZ02_Leave(sender As Object, e As EventArgs) Handles NL_BEZ02.Leave
        With NL_BEZ02.Appearance
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = BAR_Global.FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "NL_PRO02"
    ''' <summary>
    ''' The hint sets the input rule: a minus sign makes a surcharge, values up to 100 mean percent,
    ''' and larger values are read as an amount. This handler only displays that rule.
    ''' </summary>
    Private Sub NL_PRO02_Enter(sender As Object, e As EventArgs) Handles NL_PRO02.Enter
        AKT_FELD = "NL_PRO02"
        AKT_ZEILE = "2"

        With NL_PRO02.Appearance
            .ForeColor = BAR_Global.FARBE_AKT_V
            .BackColor = BAR_Global.FARBE_AKT_H
        End With
        iBS_SetStatusText("Nachlaß/Zulage [=Minus] in % oder, wenn > 100 als Betragseingabe")
        Me.Refresh()

    End Sub

    Private Sub NL_PRO02_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_PRO02.KeyDown

        Select Case e.KeyValue
            Case vbKeyUp
                NL_BEZ02.Focus()
            Case vbKeyDown
                NL_ZWI02.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                NL_ZWI02.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    ''' <summary>
    ''' Normalises the entry to a decimal through iBSDec and writes it back with thousands grouping
    ''' and exactly two decimals, using the current culture's separators. For example 12.5 becomes
    ''' 12.50 and 1234 becomes 1,234.00. The 0 placeholders make zero show as 0.00. Reformatting
    ''' happens before the colours are reset.
    ''' </summary>
    Private Sub NL_PRO02_Leave(sender As Object, e As EventArgs) Handles NL_PRO02.Leave
        NL_PRO02.Value = GL.GLModule.iBSDec(NL_PRO02.Value).ToString("###,###,##0.00")
        With NL_PRO02.Appearance
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = BAR_Global.FARBE_ANZ_H
        End With

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

#Region "NL_ZWI02"
    ''' <summary>
    ''' The hint explains this flag: when set, later discounts are computed from the subtotal after
    ''' this line; when cleared, they are computed from the net sum.
    ''' </summary>
    Private Sub NL_ZWI02_Enter(sender As Object, e As EventArgs) Handles NL_ZWI02.Enter

        AKT_FELD = "NL_ZWI02"
        AKT_ZEILE = "2"
        With NL_ZWI02
            .ForeColor = Color.Firebrick
            .BackColor = Color.FloralWhite
        End With
        iBS_SetStatusText("Aktiviert: Die weiteren Nachlässe werden von dieser Zwischensumme ermittelt. Deaktiviert: Die Nachlässe werden von der Nettosumme ermittelt.")
        Me.Refresh()
    End Sub

    Private Sub NL_ZWI02_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_ZWI02.KeyDown

        Select Case e.KeyValue
            Case vbKeyUp
                NL_PRO02.Focus()
            Case vbKeyDown
                MW02.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                MW02.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    ''' <summary>
    ''' Resting colours are the same as for the other flag fields: FARBE_ANZ_V on Silver.
    ''' </summary>
    Private Sub NL_ZWI02_Leave(sender As Object, e As EventArgs) Handles NL_ZWI02.Leave
        With NL_ZWI02
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = Color.Silver
        End With
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "MW02"
    Private Sub MW02_Enter(sender As Object, e As EventArgs) Handles MW02.Enter
        AKT_FELD = "MW02"
        AKT_ZEILE = "2"
        With MW02
            .ForeColor = Color.Firebrick
            .BackColor = Color.FloralWhite
        End With
        iBS_SetStatusText("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to NL_ZWI02; Down and Return go on to NL_FRE02.
    ''' </summary>
    Private Sub MW02_KeyDown(sender As Object, e As KeyEventArgs) Handles MW02.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                NL_ZWI02.Focus()
            Case vbKeyDown
                NL_FRE02.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                NL_FRE02.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    ''' <summary>
    ''' Restores the resting colours and clears the hint set by MW02_Enter.
    ''' </summary>
    Private Sub MW02_Leave(sender As Object, e As EventArgs) Handles MW02.Leave
        With MW02
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = Color.Silver
        End With
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "NL_FRE02"
    Private Sub NL_FRE02_Enter(sender As Object, e As EventArgs) Handles NL_FRE02.Enter
        AKT_FELD = "NL_FRE02"
        AKT_ZEILE = "2"
        With NL_FRE02
            .ForeColor = Color.Firebrick
            .BackColor = Color.FloralWhite
        End With
        iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to MW02; Down and Return go on to NL_FAN02.
    ''' </summary>
    Private Sub NL_FRE02_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FRE02.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                MW02.Focus()
            Case vbKeyDown
                NL_FAN02.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                NL_FAN02.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    Private Sub NL_FRE02_Leave(sender As Object, e As EventArgs) Handles NL_FRE02.Leave
        With NL_FRE02
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = Color.Silver
        End With
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "NL_FAN02"
    Private Sub NL_FAN02_Enter(sender As Object, e As EventArgs) Handles NL_FAN02.Enter
        AKT_FELD = "NL_FAN02"
        AKT_ZEILE = "2"
        With NL_FAN02
            .ForeColor = Color.Firebrick
            .BackColor = Color.FloralWhite
        End With
        iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Angebotsschreibung berücksichtigt")
        Me.Refresh()
    End Sub

    Private Sub NL_FAN02_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FAN02.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                NL_FRE02.Focus()
            Case vbKeyDown
                AA_02.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                AA_02.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    Private Sub NL_FAN02_Leave(sender As Object, e As EventArgs) Handles NL_FAN02.Leave
        With NL_FAN02
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = Color.Silver
        End With
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "AA_02"
    ''' <summary>
    ''' Same lookup as AA_01_Enter, but it stores line "2" and searches the same ABANZ grid, so both
    ''' lines share one list of deduction types.
    ''' </summary>
    Private Sub AA_02_Enter(sender As Object, e As EventArgs) Handles AA_02.Enter

        With AA_02.Appearance
            .ForeColor = BAR_Global.FARBE_AKT_V
            .BackColor = BAR_Global.FARBE_AKT_H

        End With
        iBS_SetStatusText("Schlüssel der Abzugsart")
        Me.Refresh()
        AKT_FELD = "AA_02"
        AKT_ZEILE = "2"

        'In der Gridzelle markieren
        If AA_02.Value = Nothing Then Return
        For Each R As UltraGridRow In ABANZ.Rows
            'Zeile in der Zelle markieren'
            If R.Cells("NUMMER").Value.ToString = AA_02.Value.ToString Then
                R.Activated = True
                Exit For
            End If
        Next R

    End Sub

    Private Sub AA_02_KeyDown(sender As Object, e As KeyEventArgs) Handles AA_02.KeyDown

        Select Case e.KeyValue
            Case vbKeyUp
                NL_FAN02.Focus()
            Case vbKeyDown
                NL_AB02.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                NL_AB02.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select

    End Sub

    ''' <summary>
    ''' Same validation as AA_01_Leave: zero or empty is accepted, a known NUMMER activates its row,
    ''' and an unknown key triggers the OK message, clears the value and refocuses AA_02.
    ''' </summary>
    Private Sub AA_02_Leave(sender As Object, e As EventArgs) Handles AA_02.Leave
        With AA_02.Appearance
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = BAR_Global.FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Me.Refresh()
        'In der Gridzelle markieren
        Try
            ' A value that cannot be compared with 0 ends in the Catch, which quietly sets it to 0
            ' instead of showing the message.
            If AA_02.Value = Nothing Or AA_02.Value = 0 Then Return
        Catch ex As Exception
            AA_02.Value = 0
            Return
        End Try
        For Each R As UltraGridRow In ABANZ.Rows
            'Zeile in der Zelle markieren'
            If R.Cells("NUMMER").Value.ToString = AA_02.Value.ToString Then
                R.Activated = True
                Return
            End If
        Next R

        'Keine Eintrag gefunden
        BAR_Global.ASKText = ""
        ' The dialog text is built exactly as for AA_01: one text line and a single OK button.
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Der eingegebene Abzugsartschlüssel ist nicht vorhanden")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
        BAR_Global.DollarStatus = 0                 'Die Eingabe erfolgt im Formular, der Rückgabestring ist definiert
        ' After the dialog returns, clearing the value and refocusing re-enters AA_02_Enter, which
        ' then skips its search because no key is set.
        BAR_Subs.ASK()
        AA_02.Value = Nothing
        AA_02.Focus()

    End Sub


#End Region

#Region "NL_AB02"
    Private Sub NL_AB02_Enter(sender As Object, e As EventArgs) Handles NL_AB02.Enter
        AKT_FELD = "NL_AB02"
        AKT_ZEILE = "2"

        With NL_AB02.Appearance
            .ForeColor = BAR_Global.FARBE_AKT_V
            .BackColor = BAR_Global.FARBE_AKT_H
        End With

        iBS_SetStatusText("Erst ab dieser Rechnungssumme (=2.Nachlass) wird dieser Nachlass berücksichtigt.")
        Me.Refresh()
    End Sub

    Private Sub NL_AB02_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_AB02.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                AA_02.Focus()
            Case vbKeyDown
                NL_BEZ03.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                NL_BEZ03.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    ''' <summary>
    ''' Same two-decimal normalisation as NL_PRO02. For example, 500 is shown as 500.00 when focus
    ''' leaves.
    ''' </summary>
    Private Sub NL_AB02_Leave(sender As Object, e As EventArgs) Handles NL_AB02.Leave
        NL_AB02.Value = GL.GLModule.iBSDec(NL_AB02.Value).ToString("###,###,##0.00")

        With NL_AB02.Appearance
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = BAR_Global.FARBE_ANZ_H
        End With

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "NL_BEZ03"
    Private Sub NL_BEZ03_Enter(sender As Object, e As EventArgs) Handles NL_BEZ03.Enter
        AKT_FELD = "NL_BEZ03"
        AKT_ZEILE = "3"

        With NL_BEZ03.Appearance
            .ForeColor = BAR_Global.FARBE_AKT_V
            .BackColor = BAR_Global.FARBE_AKT_H
        End With

        iBS_SetStatusText("Bezeichnung für den Nachlaß/Zulage")
        Me.Refresh()
    End Sub

    Private Sub NL_BEZ03_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_BEZ03.KeyDown

        Select Case e.KeyValue
            Case vbKeyUp
                NL_AB02.Focus()
            Case vbKeyDown
                NL_PRO03.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyTab
                NL_PRO03.Focus()

            Case vbKeyReturn
                NL_PRO03.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    Private Sub NL_BEZ03_Leave(sender As Object, e As EventArgs) Handles NL_BEZ03.Leave
        With NL_BEZ03.Appearance
            .ForeColor = BAR_Global.FARBE_ANZ_V
            .BackColor = BAR_Global.FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#Region "NL_PRO03"
    Private Sub NL_PRO03_Enter(sender As Object, e As EventArgs) Handles NL_PRO03.Enter
        AKT_FELD = "NL_PRO03"
        AKT_ZEILE = "3"
        With NL_PRO03.Appearance
            .ForeColor = BAR_Global.FARBE_AKT_V
            .BackColor = BAR_Global.FARBE_AKT_H
        End With
        iBS_SetStatusText("Nachlaß/Zulage [=Minus] in % oder, wenn > 100 als Betragseingabe")
        Me.Refresh()
    End Sub

    Private Sub NL_PRO03_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_PRO03.KeyDown

        Select Case e.KeyValue
            Case vbKeyUp

                NL_BEZ03.Focus()
            Case vbKeyDown
                NL_ZWI03.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown

            Case vbKeyHome

            Case vbKeyReturn

                NL_ZWI03.Focus()
            Case vbKeyF16
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

#End Region


End Class
