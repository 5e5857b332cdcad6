' Handles focus, key and leave events for one row of position input fields on this form: position
' type, supplement number, trade, surcharge-free flag, fixed price, invoicing price, quick-invoice
' quantity and percentage. Each Enter handler paints its field in the active colours and puts a
' hint in the status bar. When ebene is 1, it also switches ebene to 2 and calls L_SCHALTEN.
' KeyDown handlers pass focus up and down in a fixed field order, and Leave handlers restore the
' display colours, clear the status text and reformat numbers. Messages are built in the shared
' ASKText through PutItemID keys T0–T5 (text lines), B0–B5 (buttons) and BI (icon), shown by ASK,
' after which DollarStatus is read to decide what to do.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Checks a typed position type against the dropdown items when focus leaves it, then colours
    ''' the field by marker text. Each candidate is read by selecting its index and reading
    ''' DD_PAneu.Text, so a match stays selected as the chosen item. If nothing matches, a message
    ''' is shown and the field is cleared with focus put back.
    ''' </summary>
    Private Sub DD_PAneu_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_PAneu.Leave
        '07.07.2008 Abfrage ob eingegebene Positionsart vorhanden ist
        If DD_PAneu.Text.Length < 15 Then
            Dim strSuch As String = DD_PAneu.Text.ToUpper
            Dim strPart() As String
            Dim gefunden As Boolean = False

            ' A search value that iBSInt turns into a number above zero is matched by number;
            ' anything else is matched as a code in parentheses.
            If iBSInt(strSuch) > 0 Then
                ' Any exception while stepping through the items ends the search silently, leaving
                ' gefunden as it was.
                Try
                    For i As Integer = 0 To DD_PAneu.Items.Count + 1
                        DD_PAneu.SelectedIndex = i
                        ' The item number is the part before the "·" separator. For example,
                        ' typing "12" matches an item whose text before "·" gives 12 under iBSInt.
                        strPart = DD_PAneu.Text.Split(CChar("·"))
                        If iBSInt(strPart(0)) = iBSInt(strSuch) Then
                            gefunden = True
                            Exit For
                        End If
                    Next i
                Catch Exc As Exception
                End Try
            Else
                Try
                    For i As Integer = 0 To DD_PAneu.Items.Count + 1
                        DD_PAneu.SelectedIndex = i
                        ' The upper-cased entry is wrapped in parentheses, so "ab" becomes "AB"
                        ' and matches an item containing "(AB)" but not one containing "(ABC)".
                        If DD_PAneu.Text.IndexOf("(" & strSuch & ")") >= 0 Then
                            gefunden = True
                            Exit For
                        End If
                    Next i
                Catch Exc As Exception
                End Try

            End If
            If gefunden = False Then
                ' The upper-cased entry is written back first, so the rejected text is visible
                ' while the message is open; it is cleared afterwards.
                DD_PAneu.Text = strSuch
                ASKText = ""
                PutItemID(ASKText, "T0", "Die eingegebene Positionsart '" & strSuch & "' ist nicht vorhanden!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                DD_PAneu.Text = ""
                DD_PAneu.Focus()
            End If
        End If
        '10.11.2010 
        If Not DD_PAneu.Text.IndexOf("***NEP") < 0 Then
            ' ***NEP is tested first, so text holding both markers is drawn red rather than dark
            ' red. After a failed lookup the empty text falls through to the normal display
            ' colour.
            DD_PAneu.ForeColor = Color.Red
        ElseIf Not DD_PAneu.Text.IndexOf("***Tex") < 0 Then
            DD_PAneu.ForeColor = Color.DarkRed
        Else
            DD_PAneu.ForeColor = FARBE_ANZ_V
        End If
        DD_PAneu.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ' #### 29.10.2008 neues Eingabefeld für Nachträge mit Infotext ####
    Private Sub NACH_NR_Enter(sender As Object, e As EventArgs) Handles NACH_NR.Enter
        ' Besides highlighting, this handler lists the supplement numbers already used in the
        ' project in B_NN_INFO. The box is placed over B_FONT's position and CB_ZFREI is hidden
        ' beneath it; NACH_NR_Leave undoes both.
        NACH_NR.Appearance.ForeColor = FARBE_AKT_V
        NACH_NR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nummer des Nachtrages [1...999] oder Nebenangebotes für diese Position")
        Me.Refresh()
        ' Only the first entry into a field while ebene is 1 calls L_SCHALTEN; later entries at
        ' level 2 skip it. The same pattern repeats in every Enter handler below.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        '#### 08.10.2010 Info Box einblenden ####
        Dim MyCmd As New OdbcCommand
        Dim MyDA As New OdbcDataAdapter
        Dim dt As New DataTable
        Try
            MyCmd.Parameters.Clear()
            MyCmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so the parameters must be
            ' added in the order FIRMA, PROJEKT, NACH_NR.
            MyCmd.CommandText = "SELECT DISTINCT NACH_NR FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND NACH_NR > ? ORDER BY NACH_NR"
            MyCmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            MyCmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' A lower bound of 0 leaves positions without a supplement number out of the list.
            MyCmd.Parameters.Add("NACH_NR", OdbcType.Int).Value = 0
            MyCmd.CommandType = CommandType.Text
            MyDA.SelectCommand = MyCmd
            dt = New DataTable
            dt.Clear()
            MyDA.Fill(dt)
        Catch ex As Exception
            ' On failure the error goes to Fehlermeldung and dt normally holds no rows, so the
            ' info box stays hidden.
            Dim meldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not MyCmd Is Nothing Then
                MyCmd.Dispose()
            End If
        End Try
        If dt.Rows.Count > 0 Then
            B_NN_INFO.Text = "Vorhandene Nachträge:" & vbNewLine
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Example: numbers 1, 2 and 5 in the table give the heading followed by 1, 2 and
                ' 5, each on its own line.
                B_NN_INFO.Text = B_NN_INFO.Text & dt.Rows(i).Item("NACH_NR") & vbNewLine
            Next
            B_NN_INFO.Visible = True
            B_NN_INFO.Width = 200
            B_NN_INFO.Height = 250
            B_NN_INFO.Location = New System.Drawing.Point(B_FONT.Location.X, B_FONT.Location.Y)
            CB_ZFREI.Visible = False
        End If
    End Sub
    Private Sub NACH_NR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NACH_NR.KeyDown
        ' Up returns to the position type; Down and Enter go to the trade field. The other listed
        ' keys do nothing here.
        Select Case e.KeyValue
            Case Keys.Up                'Cursor Up
                DD_PAneu.Focus()
            Case Keys.Down              'Cursor Down
                DD_GW.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DD_GW.Focus()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the checkbox hidden by NACH_NR_Enter and then enforces a supplement number for
    ''' supplement position types. The type is found as the dtKABPOA row whose NUMMER equals the KEY
    ''' cell of DD_PA's active row.
    ''' </summary>
    Private Sub NACH_NR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NACH_NR.Leave
        '#### 08.10.2010 Info Box ausblenden ####
        CB_ZFREI.Visible = True
        B_NN_INFO.Visible = False
        '#### 08.01.2011 Nachtragsnummer prüfen ####
        For Each dataRowCurr As DataRow In dtKABPOA.Rows
            If iBSInt(dataRowCurr.Item("NUMMER")) = iBSInt(DD_PA.ActiveRow.Cells.Item("KEY").Value) Then
                If iBSBool(dataRowCurr.Item("NACHTRAG")) Then
                    ' Example: the type is flagged NACHTRAG and the field holds 0, so the user is
                    ' told and the number is set to 1.
                    If iBSInt(NACH_NR.Value) = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie haben keine Nachtragsnummer eingegeben!")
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        NACH_NR.Value = 1
                        Exit For
                    End If
                Else
                    ' The first row with a matching number decides: a type not flagged as
                    ' supplement ends the search and leaves the number unchanged.
                    Exit For
                End If

            End If
        Next

        NACH_NR.Appearance.ForeColor = FARBE_ANZ_V
        NACH_NR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ' #### 01.11.2010  neues Eingabefeld für Gewerke ####
    Private Sub DD_GW_Enter(sender As Object, e As EventArgs) Handles DD_GW.Enter
        DD_GW.Appearance.ForeColor = FARBE_AKT_V
        DD_GW.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gewerk für diese Position")
        Me.Refresh()
        ' Notes are blocked while the trade field has focus; DD_GW_Leave enables them again.
        NOTIZ.Enabled = False
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
    End Sub
    Private Sub DD_GW_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_GW.KeyDown
        ' Down, Enter and Tab jump straight to the fixed price, past the surcharge-free checkbox.
        Select Case e.KeyValue
            Case Keys.Up                'Cursor Up
                NACH_NR.Focus()
            Case Keys.Down              'Cursor Down
                EP_ZIEL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                EP_ZIEL.Focus()
            Case Keys.Tab
                EP_ZIEL.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub DD_GW_Leave(sender As Object, e As EventArgs) Handles DD_GW.Leave
        DD_GW.Appearance.ForeColor = FARBE_ANZ_V
        DD_GW.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        NOTIZ.Enabled = True
    End Sub

    ' ### 11.11.2008 CB Zuschlagsfrei ####
    Private Sub CB_ZFREI_Click(sender As Object, e As EventArgs) Handles CB_ZFREI.Click
        ' When the box is ticked, L_EP_OZ is called with the calculated EP and LEPO, and the
        ' message shows zief and ziez after that call. The reduction shown is quantity times the
        ' price difference. For example, 10 × (12.50 − 10.00) = 25.00 €.
        If CB_ZFREI.Checked Then
            Dim zief As Decimal = CDec(EP_KAL.Value)
            Dim ziez As Decimal = 0
            Dim zief2 As Decimal = CDec(LV_MENGE.Value)
            L_EP_OZ(zief, ziez, LEPO)
            ASKText = ""
            PutItemID(ASKText, "T0", "Hinweis: Bei der Angebotsschreibung wird der EP dieser Position neu berechnet")
            PutItemID(ASKText, "T1", "und ohne die hinterlegten Zuschläge für BGK, AGK und W+G ausgegeben!")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "EP (mit BGK/AGK/W+G)     : " & zief.ToString("###,###,##0.00") & " €")
            PutItemID(ASKText, "T4", "EP (ohne BGK/AGK/W+G)    : " & ziez.ToString("###,###,##0.00") & " €")
            ' Rounding is away from zero, so 2.345 gives 2.35 rather than the 2.34 of banker's
            ' rounding.
            PutItemID(ASKText, "T5", "Verringerung der Endsumme: " & Math.Round(zief2 * (zief - ziez), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Verwerfen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            ' Any status above 1, such as the "Verwerfen" button, unticks the box again.
            If DollarStatus > 1 Then CB_ZFREI.Checked = False
        End If
        ' A second notice follows when the box is still ticked and a fixed price is set, because
        ' the fixed price is then output as the EP.
        If CB_ZFREI.Checked And EP_ZIEL.Value <> 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben diese Position als 'Zuschlagsfrei' definiert.")
            PutItemID(ASKText, "T1", "Gleichzeitig ist für diese Position ein 'Festpreis' hinterlegt.")
            PutItemID(ASKText, "T2", "Bei der Angebotsschreibung wird dann der 'Festpreis' als EP ausgewiesen!")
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
            ASK()
        End If
    End Sub
    Private Sub CB_ZFREI_Enter(sender As Object, e As EventArgs) Handles CB_ZFREI.Enter
        iBS_SetStatusText("Aktiviert: Bei der Angebotsschreibung wird der EP dieser Position ohne die hinterlegten Zuschläge für BGK, AGK und W+G ausgegeben!.")
        Me.Refresh()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' Only the background is highlighted here; CB_ZFREI_Leave resets it to a fixed light grey
        ' instead of FARBE_ANZ_H.
        CB_ZFREI.BackColor = FARBE_AKT_H

    End Sub
    Private Sub CB_ZFREI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_ZFREI.KeyDown
        Select Case e.KeyValue
            Case Keys.Up                'Cursor Up
                DD_GW.Focus()
            Case Keys.Down              'Cursor Down
                EP_ZIEL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                EP_ZIEL.Focus()
            Case Keys.Tab
                EP_ZIEL.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_ZFREI_Leave(sender As Object, e As EventArgs) Handles CB_ZFREI.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_ZFREI.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
    End Sub

    ' #### 13.11.2008 neues Eingabefeld für EP_ZIEL [Festpreis in Hauptmaske voll rausnehmen] ####
    Private Sub EP_ZIEL_Enter(sender As Object, e As EventArgs) Handles EP_ZIEL.Enter
        EP_ZIEL.Appearance.ForeColor = FARBE_AKT_V
        EP_ZIEL.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Festpreis [Ziel-EP]  der Position")
        Me.Refresh()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
    End Sub
    Private Sub EP_ZIEL_KeyDown(sender As Object, e As KeyEventArgs) Handles EP_ZIEL.KeyDown
        ' Up returns to the trade field past the checkbox, and Down and Enter go to the invoicing
        ' price.
        Select Case e.KeyValue
            Case Keys.Up                'Cursor Up
                DD_GW.Focus()
            Case Keys.Down              'Cursor Down
                EP_FAK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                EP_FAK.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub EP_ZIEL_Leave(sender As Object, e As EventArgs) Handles EP_ZIEL.Leave
        ' Reformats to two decimals with grouping, using the current culture's separators. For
        ' example, 1234.5 becomes "1.234,50" under German settings.
        EP_ZIEL.Value = iBSDec(EP_ZIEL.Value).ToString("###,###,##0.00")
        EP_ZIEL.Appearance.ForeColor = FARBE_WIF_V
        EP_ZIEL.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' With tsm_EPF ticked, a non-zero fixed price is copied into the invoicing price.
        ' EP_FAK_Leave does the reverse under tsm_EPZ, so the two fields can be kept in step from
        ' either side.
        If tsm_EPF.Checked And EP_ZIEL.Value <> 0 Then
            EP_FAK.Value = EP_ZIEL.Value
        End If
    End Sub

    Private Sub EP_FAK_Enter(sender As Object, e As EventArgs) Handles EP_FAK.Enter
        EP_FAK.Appearance.ForeColor = FARBE_AKT_V
        EP_FAK.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("EP für die Rechnungsschreibung der Position")
        Me.Refresh()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
    End Sub
    Private Sub EP_FAK_KeyDown(sender As Object, e As KeyEventArgs) Handles EP_FAK.KeyDown
        Select Case e.KeyValue
            Case Keys.Up                'Cursor Up
                EP_ZIEL.Focus()
            Case Keys.Down              'Cursor Down
                PROZENT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ' The quick-invoice quantity is entered only when tsm_SF_MENGE is ticked; Down
                ' always skips to the percentage.
                If tsm_SF_MENGE.Checked = True Then
                    SF_MENGE.Focus()
                Else
                    PROZENT.Focus()
                End If
            Case Keys.End
        End Select
    End Sub
    Private Sub EP_FAK_Leave(sender As Object, e As EventArgs) Handles EP_FAK.Leave
        EP_FAK.Value = iBSDec(EP_FAK.Value).ToString("###,###,##0.00")
        EP_FAK.Appearance.ForeColor = FARBE_WIF_V
        EP_FAK.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' For an order project, changing the invoicing price away from REP_FAK needs confirmation
        ' unless NichtMehrFragen is already set. Status 1 keeps the new value, 2 keeps it and
        ' stops further questions, and 3 or more ("Nein") restores REP_FAK.
        If IstAuftrag And EP_FAK.Value <> REP_FAK Then
            If NichtMehrFragen = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt ist als 'Auftrag' gekennzeichnet!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Trotzdem den EP Faktura überschreiben?")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "OK und Nicht mehr nachfragen")
                PutItemID(ASKText, "B2", "Nein")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                If DollarStatus > 2 Then
                    EP_FAK.Value = REP_FAK
                    ' Leaving here also skips the copy into EP_ZIEL below, so a refused change
                    ' does not spread to the fixed price.
                    Exit Sub
                ElseIf DollarStatus = 2 Then
                    NichtMehrFragen = True
                End If
            End If

        End If
        If tsm_EPZ.Checked And EP_FAK.Value <> 0 Then
            EP_ZIEL.Value = EP_FAK.Value
        End If
    End Sub
    ' #### 21.12.2010  neues Eingabefeld für SF_MENGE ####
    Private Sub SF_MENGE_Enter(sender As Object, e As EventArgs) Handles SF_MENGE.Enter
        SF_MENGE.Appearance.ForeColor = FARBE_AKT_V
        SF_MENGE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Schnellfakturamenge der Position")
        Me.Refresh()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
    End Sub
    Private Sub SF_MENGE_KeyDown(sender As Object, e As KeyEventArgs) Handles SF_MENGE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up                'Cursor Up
                EP_FAK.Focus()
            Case Keys.Down              'Cursor Down
                PROZENT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                PROZENT.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub SF_MENGE_Leave(sender As Object, e As EventArgs) Handles SF_MENGE.Leave
        ' Quantities keep three decimals, unlike the two used for prices.
        SF_MENGE.Value = iBSDec(SF_MENGE.Value).ToString("###,###,##0.000")
        SF_MENGE.Appearance.ForeColor = FARBE_WIF_V
        SF_MENGE.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub SF_MENGE_BeforeExitEditMode(sender As Object, e As BeforeExitEditModeEventArgs) Handles SF_MENGE.BeforeExitEditMode
        ' The same formatting is applied when edit mode ends, so the shown value is already
        ' formatted before focus leaves.
        SF_MENGE.Value = iBSDec(SF_MENGE.Value).ToString("###,###,##0.000")
    End Sub
    Private Sub PROZENT_Enter(sender As Object, e As EventArgs) Handles PROZENT.Enter
        PROZENT.Appearance.ForeColor = FARBE_AKT_V
        PROZENT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Prozentualer Zuschlag/Nachlass [negativ] auf die Position bzw. auf die Stufe [Angebots-Rechnungsschreibung]. Achtung: Bei einer Eingabe '>100' wird [bei Stufen] die Eingabe als Betrag interpretiert!")
        Me.Refresh()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
    End Sub
    Private Sub PROZENT_KeyDown(sender As Object, e As KeyEventArgs) Handles PROZENT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up                'Cursor Up
                ' Up goes back to the quick-invoice quantity only when that field is in use,
                ' mirroring Enter in EP_FAK_KeyDown.
                If tsm_SF_MENGE.Checked = True Then
                    SF_MENGE.Focus()
                Else
                    EP_FAK.Focus()
                End If
            Case Keys.Down              'Cursor Down
                VA_MENGE.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                VA_MENGE.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub PROZENT_Leave(sender As Object, e As EventArgs) Handles PROZENT.Leave
        ' Percentages are kept to four decimals, e.g. 2.5 becomes "2,5000" under German settings.
        PROZENT.Value = iBSDec(PROZENT.Value).ToString("###,###,##0.0000")
        PROZENT.Appearance.ForeColor = FARBE_WIF_V
        PROZENT.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

End Class
