' Drives the keyboard-led editing of discount rows 7 to 9: each field's Enter handler records the
' field and row in AKT_FELD and AKT_ZEILE, highlights it and puts help into the status line, and
' its Leave handler restores the display colours and clears that text. KeyDown handlers link the
' fields into one fixed chain, NL_BEZ, NL_PRO, NL_ZWI, MW, NL_FRE, NL_FAN, AA, then on to the next
' row's NL_BEZ. Up steps back along the chain, Down and Enter step forward, and key value 127
' clicks F7. The AA fields are matched by text against the NUMMER column of the ABANZ grid: a
' match activates that grid row, and on Leave a miss shows a one-button message through ASK and
' clears the field.
Option Strict Off
Option Explicit On
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.IO.Directory

Partial Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Nachlässe07"
    ''' <summary>
    ''' Normalises the discount entry when focus leaves. The value goes through GL.GLModule.iBSDec
    ''' and is written back as text with the pattern "###,###,##0.00", which keeps at least one
    ''' integer digit and exactly two decimals. For example 5 becomes 5.00 and 1234.5 becomes
    ''' 1,234.50, shown with the current culture's separators.
    ''' </summary>
    Private Sub NL_PRO07_Leave(sender As Object, e As EventArgs) Handles NL_PRO07.Leave
        NL_PRO07.Value = GL.GLModule.iBSDec(NL_PRO07.Value).ToString("###,###,##0.00")
        NL_PRO07.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        NL_PRO07.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Records the subtotal flag as the active field of row 7 in the shared AKT_FELD and AKT_ZEILE
    ''' state and marks it Firebrick on FloralWhite. Unlike the text fields, these flag controls are
    ''' coloured through ForeColor and BackColor directly rather than through Appearance.
    ''' </summary>
    Private Sub NL_ZWI07_Enter(sender As Object, e As EventArgs) Handles NL_ZWI07.Enter
        AKT_FELD = "NL_ZWI07"
        AKT_ZEILE = "7"
        NL_ZWI07.ForeColor = Color.Firebrick
        NL_ZWI07.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Die weiteren Nachlässe werden von dieser Zwischensumme ermittelt. Deaktiviert: Die Nachlässe werden von der Nettosumme ermittelt.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up (38) returns to NL_PRO07, while Down (40) and Enter (13) move on to MW07. Every KeyDown
    ''' handler in this file uses this same Select layout, with only the focus targets changed.
    ''' </summary>
    Private Sub NL_ZWI07_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_ZWI07.KeyDown
        Select Case e.KeyValue
            Case 38
                NL_PRO07.Focus()
            Case 40
                MW07.Focus()
            ' Right, Left, PageDown, Home and End (39, 37, 34, 36, 35) are matched but do nothing
            ' here. Because e.Handled is never set, the control still applies its own default
            ' handling to these keys.
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                MW07.Focus()
            ' Key value 127 does not move focus; it runs whatever the F7 button's Click handler
            ' does, as if the button had been pressed.
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    ''' <summary>
    ''' Leaving restores the display foreground FARBE_ANZ_V, but the background is a fixed Silver
    ''' rather than FARBE_ANZ_H, which the text fields use.
    ''' </summary>
    Private Sub NL_ZWI07_Leave(sender As Object, e As EventArgs) Handles NL_ZWI07.Leave
        NL_ZWI07.ForeColor = BAR_Global.FARBE_ANZ_V
        NL_ZWI07.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The VAT flag of row 7 uses the same enter pattern as the subtotal flag, with its own status
    ''' help.
    ''' </summary>
    Private Sub MW07_Enter(sender As Object, e As EventArgs) Handles MW07.Enter
        AKT_FELD = "MW07"
        AKT_ZEILE = "7"
        MW07.ForeColor = Color.Firebrick
        MW07.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The chain continues: Up goes to NL_ZWI07, and Down or Enter go to NL_FRE07.
    ''' </summary>
    Private Sub MW07_KeyDown(sender As Object, e As KeyEventArgs) Handles MW07.KeyDown
        Select Case e.KeyValue
            Case 38
                NL_ZWI07.Focus()
            Case 40
                NL_FRE07.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                NL_FRE07.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    Private Sub MW07_Leave(sender As Object, e As EventArgs) Handles MW07.Leave
        MW07.ForeColor = BAR_Global.FARBE_ANZ_V
        MW07.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Entering the invoice flag of row 7 records and highlights it the same way as the other
    ''' flags.
    ''' </summary>
    Private Sub NL_FRE07_Enter(sender As Object, e As EventArgs) Handles NL_FRE07.Enter
        AKT_FELD = "NL_FRE07"
        AKT_ZEILE = "7"
        NL_FRE07.ForeColor = Color.Firebrick
        NL_FRE07.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up goes back to MW07, and Down or Enter go on to NL_FAN07.
    ''' </summary>
    Private Sub NL_FRE07_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FRE07.KeyDown
        Select Case e.KeyValue
            Case 38
                MW07.Focus()
            Case 40
                NL_FAN07.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                NL_FAN07.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    Private Sub NL_FRE07_Leave(sender As Object, e As EventArgs) Handles NL_FRE07.Leave
        NL_FRE07.ForeColor = BAR_Global.FARBE_ANZ_V
        NL_FRE07.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub NL_FAN07_Enter(sender As Object, e As EventArgs) Handles NL_FAN07.Enter
        AKT_FELD = "NL_FAN07"
        AKT_ZEILE = "7"
        NL_FAN07.ForeColor = Color.Firebrick
        NL_FAN07.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Angebotsschreibung berücksichtigt")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' From the quotation flag, Down or Enter reach AA_07, the deduction-type key and last field of
    ''' row 7.
    ''' </summary>
    Private Sub NL_FAN07_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FAN07.KeyDown
        Select Case e.KeyValue
            Case 38
                NL_FRE07.Focus()
            Case 40
                AA_07.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                AA_07.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    Private Sub NL_FAN07_Leave(sender As Object, e As EventArgs) Handles NL_FAN07.Leave
        NL_FAN07.ForeColor = BAR_Global.FARBE_ANZ_V
        NL_FAN07.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Unlike the other Enter handlers, this one sets colours and status before AKT_FELD and
    ''' AKT_ZEILE. If a key is already present, it then brings the ABANZ grid into line, so the row
    ''' whose NUMMER equals the key becomes the active grid row.
    ''' </summary>
    Private Sub AA_07_Enter(sender As Object, e As EventArgs) Handles AA_07.Enter
        AA_07.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        AA_07.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Schlüssel der Abzugsart")
        Me.Refresh()
        AKT_FELD = "AA_07"
        AKT_ZEILE = "7"
        ' An empty key leaves the grid's active row as it was.
        If AA_07.Value = Nothing Then Exit Sub
        Dim curRows As UltraWinGrid.RowEnumerator = ABANZ.Rows.GetEnumerator
        ' Linear scan over the ABANZ rows comparing the ToString text of both values. A key of 12
        ' matches a NUMMER shown as 12 but not one shown as 012. Only the first matching row is
        ' activated.
        While curRows.MoveNext
            Dim curRow As UltraWinGrid.UltraGridRow = curRows.Current
            If curRow.Cells("NUMMER").Value.ToString = AA_07.Value.ToString Then
                curRow.Activated = True
                Exit While
            End If
        End While
    End Sub
    ''' <summary>
    ''' This handler crosses the row boundary: Down or Enter jump to NL_BEZ08, the first field of
    ''' row 8, while Up returns to NL_FAN07.
    ''' </summary>
    Private Sub AA_07_KeyDown(sender As Object, e As KeyEventArgs) Handles AA_07.KeyDown
        Select Case e.KeyValue
            Case 38
                NL_FAN07.Focus()
            Case 40
                NL_BEZ08.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                NL_BEZ08.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    ''' <summary>
    ''' Validation on leave has three outcomes. An empty, zero or non-numeric key passes without a
    ''' search. A key found in ABANZ activates its grid row. Any other key triggers a message and is
    ''' cleared.
    ''' </summary>
    Private Sub AA_07_Leave(sender As Object, e As EventArgs) Handles AA_07.Leave
        AA_07.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        AA_07.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
        ' Under Option Strict Off the comparison with 0 is late bound, so a value that cannot be
        ' converted to a number throws. The Catch resets the field to 0 and returns silently, with
        ' no message.
        Try
            If AA_07.Value = Nothing Or AA_07.Value = 0 Then Exit Sub
        Catch ex As Exception
            AA_07.Value = 0
            Exit Sub
        End Try
        ' A matching NUMMER activates that grid row and ends validation, so the message below is
        ' reached only when no row matches.
        Dim curRows As UltraWinGrid.RowEnumerator = ABANZ.Rows.GetEnumerator
        While curRows.MoveNext
            Dim curRow As UltraWinGrid.UltraGridRow = curRows.Current
            If curRow.Cells("NUMMER").Value.ToString = AA_07.Value.ToString Then
                curRow.Activated = True
                Exit Sub
            End If
        End While
        ' ASKText is rebuilt from an empty string. PutItemID stores the message as T0, blanks T1
        ' to T5, labels a single button B0 as OK, blanks B1 to B5 and sets BI to F. DollarStatus
        ' is zeroed before ASK shows the message.
        ASKText = ""
        GL.UFModule.PutItemID(ASKText, "T0", "Der eingegebene Abzugsartschlüssel ist nicht vorhanden")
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
        DollarStatus = 0
        ASK()
        ' After the message the unknown key is cleared and focus is forced back to AA_07. The
        ' field therefore never keeps a key missing from ABANZ, and leaving again with the empty
        ' value passes the check.
        AA_07.Value = Nothing
        AA_07.Focus()
    End Sub
#End Region
#Region "Nachlässe08"
    ''' <summary>
    ''' Row 8 repeats the row 7 handler set. NL_BEZ08 is its description field, and its Enter
    ''' handler records row 8 in AKT_ZEILE.
    ''' </summary>
    Private Sub NL_BEZ08_Enter(sender As Object, e As EventArgs) Handles NL_BEZ08.Enter
        AKT_FELD = "NL_BEZ08"
        AKT_ZEILE = "8"
        NL_BEZ08.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        NL_BEZ08.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Bezeichnung für den Nachlaß/Zulage")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up returns to AA_07 of the previous row. Besides the usual keys, Tab (9) is handled here and
    ''' moves to NL_PRO08 like Down and Enter; in this file only the description fields handle Tab.
    ''' </summary>
    Private Sub NL_BEZ08_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_BEZ08.KeyDown
        Select Case e.KeyValue
            Case 38
                AA_07.Focus()
            Case 40
                NL_PRO08.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 9
                NL_PRO08.Focus()
            Case 13
                NL_PRO08.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    Private Sub NL_BEZ08_Leave(sender As Object, e As EventArgs) Handles NL_BEZ08.Leave
        NL_BEZ08.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        NL_BEZ08.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The amount field of row 8 shows the same status help as every other percent or amount field.
    ''' </summary>
    Private Sub NL_PRO08_Enter(sender As Object, e As EventArgs) Handles NL_PRO08.Enter
        AKT_FELD = "NL_PRO08"
        AKT_ZEILE = "8"
        NL_PRO08.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        NL_PRO08.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Nachlaß/Zulage [=Minus] in % oder, wenn > 100 als Betragseingabe")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up goes back to NL_BEZ08, and Down or Enter go to NL_ZWI08.
    ''' </summary>
    Private Sub NL_PRO08_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_PRO08.KeyDown
        Select Case e.KeyValue
            Case 38
                NL_BEZ08.Focus()
            Case 40
                NL_ZWI08.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                NL_ZWI08.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    ''' <summary>
    ''' Same normalisation as NL_PRO07_Leave: the value passes through iBSDec and is rewritten with
    ''' two decimals.
    ''' </summary>
    Private Sub NL_PRO08_Leave(sender As Object, e As EventArgs) Handles NL_PRO08.Leave
        NL_PRO08.Value = GL.GLModule.iBSDec(NL_PRO08.Value).ToString("###,###,##0.00")
        NL_PRO08.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        NL_PRO08.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The subtotal flag of row 8 is coloured directly, like its row 7 counterpart.
    ''' </summary>
    Private Sub NL_ZWI08_Enter(sender As Object, e As EventArgs) Handles NL_ZWI08.Enter
        AKT_FELD = "NL_ZWI08"
        AKT_ZEILE = "8"
        NL_ZWI08.ForeColor = Color.Firebrick
        NL_ZWI08.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Die weiteren Nachlässe werden von dieser Zwischensumme ermittelt. Deaktiviert: Die Nachlässe werden von der Nettosumme ermittelt.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up goes to NL_PRO08, and Down or Enter go to MW08.
    ''' </summary>
    Private Sub NL_ZWI08_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_ZWI08.KeyDown
        Select Case e.KeyValue
            Case 38
                NL_PRO08.Focus()
            Case 40
                MW08.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                MW08.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    ''' <summary>
    ''' Restores FARBE_ANZ_V on Silver, matching the other flag controls.
    ''' </summary>
    Private Sub NL_ZWI08_Leave(sender As Object, e As EventArgs) Handles NL_ZWI08.Leave
        NL_ZWI08.ForeColor = BAR_Global.FARBE_ANZ_V
        NL_ZWI08.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The VAT flag of row 8 is recorded in AKT_FELD and AKT_ZEILE the same way as row 7.
    ''' </summary>
    Private Sub MW08_Enter(sender As Object, e As EventArgs) Handles MW08.Enter
        AKT_FELD = "MW08"
        AKT_ZEILE = "8"
        MW08.ForeColor = Color.Firebrick
        MW08.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up goes to NL_ZWI08, and Down or Enter go to NL_FRE08.
    ''' </summary>
    Private Sub MW08_KeyDown(sender As Object, e As KeyEventArgs) Handles MW08.KeyDown
        Select Case e.KeyValue
            Case 38
                NL_ZWI08.Focus()
            Case 40
                NL_FRE08.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                NL_FRE08.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    Private Sub MW08_Leave(sender As Object, e As EventArgs) Handles MW08.Leave
        MW08.ForeColor = BAR_Global.FARBE_ANZ_V
        MW08.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The invoice flag of row 8 is highlighted on enter like the other flags.
    ''' </summary>
    Private Sub NL_FRE08_Enter(sender As Object, e As EventArgs) Handles NL_FRE08.Enter
        AKT_FELD = "NL_FRE08"
        AKT_ZEILE = "8"
        NL_FRE08.ForeColor = Color.Firebrick
        NL_FRE08.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up goes to MW08, and Down or Enter go to NL_FAN08.
    ''' </summary>
    Private Sub NL_FRE08_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FRE08.KeyDown
        Select Case e.KeyValue
            Case 38
                MW08.Focus()
            Case 40
                NL_FAN08.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                NL_FAN08.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    Private Sub NL_FRE08_Leave(sender As Object, e As EventArgs) Handles NL_FRE08.Leave
        NL_FRE08.ForeColor = BAR_Global.FARBE_ANZ_V
        NL_FRE08.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The quotation flag of row 8 is highlighted on enter like the other flags.
    ''' </summary>
    Private Sub NL_FAN08_Enter(sender As Object, e As EventArgs) Handles NL_FAN08.Enter
        AKT_FELD = "NL_FAN08"
        AKT_ZEILE = "8"
        NL_FAN08.ForeColor = Color.Firebrick
        NL_FAN08.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Angebotsschreibung berücksichtigt")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down or Enter move to AA_08, the deduction-type key of row 8.
    ''' </summary>
    Private Sub NL_FAN08_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_FAN08.KeyDown
        Select Case e.KeyValue
            Case 38
                NL_FRE08.Focus()
            Case 40
                AA_08.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                AA_08.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    Private Sub NL_FAN08_Leave(sender As Object, e As EventArgs) Handles NL_FAN08.Leave
        NL_FAN08.ForeColor = BAR_Global.FARBE_ANZ_V
        NL_FAN08.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Same grid synchronisation as AA_07_Enter: a present key activates the first ABANZ row whose
    ''' NUMMER text equals it.
    ''' </summary>
    Private Sub AA_08_Enter(sender As Object, e As EventArgs) Handles AA_08.Enter
        AA_08.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        AA_08.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Schlüssel der Abzugsart")
        Me.Refresh()
        AKT_FELD = "AA_08"
        AKT_ZEILE = "8"
        If AA_08.Value = Nothing Then Exit Sub
        Dim curRows As UltraWinGrid.RowEnumerator = ABANZ.Rows.GetEnumerator
        While curRows.MoveNext
            Dim curRow As UltraWinGrid.UltraGridRow = curRows.Current
            If curRow.Cells("NUMMER").Value.ToString = AA_08.Value.ToString Then
                curRow.Activated = True
                Exit While
            End If
        End While
    End Sub
    ''' <summary>
    ''' Down or Enter jump to NL_BEZ09 and start row 9; Up returns to NL_FAN08.
    ''' </summary>
    Private Sub AA_08_KeyDown(sender As Object, e As KeyEventArgs) Handles AA_08.KeyDown
        Select Case e.KeyValue
            Case 38
                NL_FAN08.Focus()
            Case 40
                NL_BEZ09.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                NL_BEZ09.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    ''' <summary>
    ''' Same three-way validation as AA_07_Leave. A non-numeric value is silently reset to 0, a
    ''' match activates its grid row, and an unknown key shows the OK message, is cleared and gets
    ''' focus back.
    ''' </summary>
    Private Sub AA_08_Leave(sender As Object, e As EventArgs) Handles AA_08.Leave
        AA_08.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        AA_08.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
        Try
            If AA_08.Value = Nothing Or AA_08.Value = 0 Then Exit Sub
        Catch ex As Exception
            AA_08.Value = 0
            Exit Sub
        End Try
        Dim curRows As UltraWinGrid.RowEnumerator = ABANZ.Rows.GetEnumerator
        While curRows.MoveNext
            Dim curRow As UltraWinGrid.UltraGridRow = curRows.Current
            If curRow.Cells("NUMMER").Value.ToString = AA_08.Value.ToString Then
                curRow.Activated = True
                Exit Sub
            End If
        End While
        ' The message definition is identical to row 7's; only the field that is cleared and
        ' refocused afterwards differs.
        ASKText = ""
        GL.UFModule.PutItemID(ASKText, "T0", "Der eingegebene Abzugsartschlüssel ist nicht vorhanden")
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
        DollarStatus = 0
        ASK()
        AA_08.Value = Nothing
        AA_08.Focus()
    End Sub
#End Region
#Region "Nachlässe09"
    ''' <summary>
    ''' The description field of row 9 is entered from AA_08. Its status help adds a note that the
    ''' row 8 text lacks.
    ''' </summary>
    Private Sub NL_BEZ09_Enter(sender As Object, e As EventArgs) Handles NL_BEZ09.Enter
        AKT_FELD = "NL_BEZ09"
        AKT_ZEILE = "9"
        NL_BEZ09.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        NL_BEZ09.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Bezeichnung für den Nachlaß/Zulage. Hinweis: Dieser Nachlass wird vom Bruttobetrag der Rechnung abgezogen!")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up returns to AA_08, while Tab, Down and Enter all move to NL_PRO09.
    ''' </summary>
    Private Sub NL_BEZ09_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_BEZ09.KeyDown
        Select Case e.KeyValue
            Case 38
                AA_08.Focus()
            Case 40
                NL_PRO09.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 9
                NL_PRO09.Focus()
            Case 13
                NL_PRO09.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
    Private Sub NL_BEZ09_Leave(sender As Object, e As EventArgs) Handles NL_BEZ09.Leave
        NL_BEZ09.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        NL_BEZ09.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Records row 9 in AKT_ZEILE and shows the same percent or amount help as the other rows.
    ''' </summary>
    Private Sub NL_PRO09_Enter(sender As Object, e As EventArgs) Handles NL_PRO09.Enter
        AKT_FELD = "NL_PRO09"
        AKT_ZEILE = "9"
        NL_PRO09.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        NL_PRO09.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Nachlaß/Zulage [=Minus] in % oder, wenn > 100 als Betragseingabe")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up goes back to NL_BEZ09, and Down or Enter continue to NL_ZWI09, the next field in row 9's
    ''' chain.
    ''' </summary>
    Private Sub NL_PRO09_KeyDown(sender As Object, e As KeyEventArgs) Handles NL_PRO09.KeyDown
        Select Case e.KeyValue
            Case 38
                NL_BEZ09.Focus()
            Case 40
                NL_ZWI09.Focus()
            Case 39
            Case 37

            Case 34

            Case 36

            Case 13
                NL_ZWI09.Focus()
            Case 127
                F7.PerformClick()
            Case 35

        End Select
    End Sub
#End Region

End Class
