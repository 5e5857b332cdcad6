' Handles focus, key and validation events for the cost-type entry fields KA81 to KA85 and for
' BPA1, whose status text names it the requirement position type. On Enter, each field switches to
' the active colours and shows a status hint. If the field already holds a value, the matching row
' in a list grid is activated and selected: KAANZ for the KA fields, PAANZ for BPA1. Up/Down and
' Enter move focus along the chain KA81, KA82 … KA85, BPA1, BPA2, and key value 127 clicks F7. On
' Leave, each KA field restores the display colours, clears the status line and checks its value
' against the NUMMER column of KAANZ. An unknown code fills ASKText, calls ASK, empties the field
' and puts focus back on it.
Imports GL
Imports CYLARIA.ENTW.iBS
Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub KA81_Leave(sender As Object, e As EventArgs) Handles KA81.Leave
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' Colours go back to the display pair before any validation, so the field looks inactive
        ' even when the lookup below fails and focus is forced back.
        KA81.Appearance.ForeColor = FARBE_ANZ_V                                         'Vordergrundfarbe 
        KA81.Appearance.BackColor = FARBE_ANZ_H                                         'Hintergrundfarbe 

        iBS_SetStatusText("")                                                           'Statuszeile löschen

        ' Refresh repaints the form so that the colour and status changes are visible before the
        ' grid loop and the possible modal ASK dialog.
        Me.Refresh()

        Try
            ' VB's = compares Nothing as an empty string when Value holds a string, so a blank
            ' field also exits here without a message. If the late-bound comparison throws, the
            ' catch blanks the field and exits, so the lookup never runs.
            If KA81.Value = Nothing Then Exit Sub                                       '21.02.07
        Catch ex As Exception
            KA81.Value = ""
            Exit Sub
        End Try

        ' Linear scan over every KAANZ row, so the cost grows with the list length, and only the
        ' first matching row is used.
        For Each Row In KAANZ.Rows                                                      'Kostenartenliste durchsuchen
            ' Only the grid side is trimmed. For example, a NUMMER of " 4711 " matches an entry of
            ' "4711", but an entry of "4711 " matches no row and leads to the error dialog.
            If iBSStr(Row.Cells("NUMMER").Value).Trim = KA81.Value Then                 'Text nachvollziehen
                Row.Activated = True
                Row.Selected = True
                ' Leaving at the first hit is what skips the dialog below, so reaching the code
                ' after the loop means no row matched.
                Exit Sub
            End If
        Next
        ' ASKText is rebuilt from empty. T0 carries the message with the entered code, T1–T5 and
        ' B1–B5 are set blank, B0 is "OK" and BI is "F", and the result is handed to ASK.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA81.Value & "' ist nicht vorhanden!")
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
        '07.01.14_
        ASK()
        ' After the dialog, the rejected code is removed and focus is taken back, so the user
        ' stays on the same field with an empty value instead of moving on.
        KA81.Value = Nothing
        KA81.Focus()
        '_07.01.14
    End Sub

    ''' <summary>
    ''' Entering the field only preselects the grid row for an existing value. Unlike Leave, a value
    ''' that is not found is silently ignored here.
    ''' </summary>
    Private Sub KA82_Enter(sender As Object, e As EventArgs) Handles KA82.Enter
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        KA82.Appearance.ForeColor = FARBE_AKT_V
        KA82.Appearance.BackColor = FARBE_AKT_H
        ' The same hint text is used by all of KA82 to KA85.
        iBS_SetStatusText("Kostenart der Spalte 8..")
        Me.Refresh()
        ' An empty field leaves the grid's current selection untouched.
        If iBSStr(KA82.Value) = "" Then Exit Sub
        For Each Row In KAANZ.Rows                                          'Kostenartenliste durchsuchen
            If iBSStr(Row.Cells("NUMMER").Value).Trim = KA82.Value Then     'Text nachvollziehen
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Navigation for KA82: Up goes to KA81, while Down and Enter (13) both go to KA83, which fires
    ''' KA82_Leave and its validation first.
    ''' </summary>
    Private Sub KA82_KeyDown(sender As Object, e As KeyEventArgs) Handles KA82.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up           'Pfeil auf
                KA81.Focus()
            Case System.Windows.Forms.Keys.Down         'Pfeil ab
                KA83.Focus()
            Case System.Windows.Forms.Keys.Right        'Pfeil rechts
            ' These keys have cases without statements and e.Handled is not set, so they keep the
            ' control's default behaviour.
            Case System.Windows.Forms.Keys.Left         'Pfeil links
            Case System.Windows.Forms.Keys.PageDown     'Pfeil Bild ab
            Case System.Windows.Forms.Keys.Home         'Pfeil Pos1
            Case 13                                     'Enter
                KA83.Focus()
            ' Key value 127 triggers the F7 button's Click handler.
            Case 127                                    'Entf-Taste
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End          'Pfeil Ende
        End Select
    End Sub

    ''' <summary>
    ''' Same validation as KA81_Leave, applied to KA82: blank exits quietly, a known code selects
    ''' its KAANZ row, and an unknown code raises the dialog and resets the field.
    ''' </summary>
    Private Sub KA82_Leave(sender As Object, e As EventArgs) Handles KA82.Leave
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        KA82.Appearance.ForeColor = FARBE_ANZ_V                                         'Vordergrundfarbe 
        KA82.Appearance.BackColor = FARBE_ANZ_H                                         'Hintergrundfarbe 

        iBS_SetStatusText("")                                                           'Statuszeile löschen

        Me.Refresh()

        Try
            ' A blank or Nothing value counts as "no entry" and is not checked against the list.
            If KA82.Value = Nothing Then Exit Sub                                       '21.02.07
        Catch ex As Exception
            KA82.Value = ""
            Exit Sub
        End Try

        For Each Row In KAANZ.Rows                                                      'Kostenartenliste durchsuchen
            ' The grid value is trimmed but KA82.Value is not, so surrounding spaces in the entry
            ' make the match fail.
            If iBSStr(Row.Cells("NUMMER").Value).Trim = KA82.Value Then                 'Text nachvollziehen
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
        ' Dialog text is built fresh each time with the rejected code embedded in T0.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA82.Value & "' ist nicht vorhanden!")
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
        '07.01.14_
        ASK()
        ' Clearing before Focus means re-entering the field runs KA82_Enter with an empty value,
        ' so no grid row is preselected.
        KA82.Value = Nothing
        KA82.Focus()
        '_07.01.14
    End Sub

    ''' <summary>
    ''' Enter handler for KA83. It uses the active colours and selects the first KAANZ row whose
    ''' trimmed NUMMER equals the current entry.
    ''' </summary>
    Private Sub KA83_Enter(sender As Object, e As EventArgs) Handles KA83.Enter
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        KA83.Appearance.ForeColor = FARBE_AKT_V
        KA83.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 8..")
        Me.Refresh()
        If iBSStr(KA83.Value) = "" Then Exit Sub
        For Each Row In KAANZ.Rows                                          'Kostenartenliste durchsuchen
            If iBSStr(Row.Cells("NUMMER").Value).Trim = KA83.Value Then     'Text nachvollziehen
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' KA83 sits in the middle of the chain: Up returns to KA82, and Down or Enter advances to
    ''' KA84.
    ''' </summary>
    Private Sub KA83_KeyDown(sender As Object, e As KeyEventArgs) Handles KA83.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up           'Pfeil auf
                KA82.Focus()
            Case System.Windows.Forms.Keys.Down         'Pfeil ab
                KA84.Focus()
            Case System.Windows.Forms.Keys.Right        'Pfeil rechts
            Case System.Windows.Forms.Keys.Left         'Pfeil links
            Case System.Windows.Forms.Keys.PageDown     'Pfeil Bild ab
            Case System.Windows.Forms.Keys.Home         'Pfeil Pos1
            Case 13                                     'Enter
                KA84.Focus()
            Case 127                                    'Entf-Taste
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End          'Pfeil Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave validation for KA83, identical in order to KA81_Leave: reset colours, clear the status
    ''' line, repaint, then check the value against KAANZ.
    ''' </summary>
    Private Sub KA83_Leave(sender As Object, e As EventArgs) Handles KA83.Leave
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        KA83.Appearance.ForeColor = FARBE_ANZ_V                                         'Vordergrundfarbe 
        KA83.Appearance.BackColor = FARBE_ANZ_H                                         'Hintergrundfarbe 

        iBS_SetStatusText("")                                                           'Statuszeile löschen

        Me.Refresh()

        Try
            ' The Try only guards this comparison. The grid loop and the dialog below run outside
            ' it.
            If KA83.Value = Nothing Then Exit Sub                                       '21.02.07
        Catch ex As Exception
            KA83.Value = ""
            Exit Sub
        End Try

        For Each Row In KAANZ.Rows                                                      'Kostenartenliste durchsuchen
            If iBSStr(Row.Cells("NUMMER").Value).Trim = KA83.Value Then                 'Text nachvollziehen
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
        ' Reached only when no KAANZ row matched a non-blank KA83 value.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA83.Value & "' ist nicht vorhanden!")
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
        '07.01.14_
        ASK()
        KA83.Value = Nothing
        KA83.Focus()
        '_07.01.14
    End Sub

    ''' <summary>
    ''' Enter handler for KA84. Nothing is selected when the field is blank or the code is not in
    ''' the list.
    ''' </summary>
    Private Sub KA84_Enter(sender As Object, e As EventArgs) Handles KA84.Enter
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        KA84.Appearance.ForeColor = FARBE_AKT_V
        KA84.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 8..")
        Me.Refresh()
        If iBSStr(KA84.Value) = "" Then Exit Sub
        For Each Row In KAANZ.Rows                                          'Kostenartenliste durchsuchen
            If iBSStr(Row.Cells("NUMMER").Value).Trim = KA84.Value Then     'Text nachvollziehen
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Up goes to KA83, and Down or Enter goes to KA85.
    ''' </summary>
    Private Sub KA84_KeyDown(sender As Object, e As KeyEventArgs) Handles KA84.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up           'Pfeil auf
                KA83.Focus()
            Case System.Windows.Forms.Keys.Down         'Pfeil ab
                KA85.Focus()
            Case System.Windows.Forms.Keys.Right        'Pfeil rechts
            Case System.Windows.Forms.Keys.Left         'Pfeil links
            Case System.Windows.Forms.Keys.PageDown     'Pfeil Bild ab
            Case System.Windows.Forms.Keys.Home         'Pfeil Pos1
            Case 13                                     'Enter
                KA85.Focus()
            Case 127                                    'Entf-Taste
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End          'Pfeil Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave validation for KA84. A valid code leaves its KAANZ row active and selected, while an
    ''' invalid one is rejected through ASK.
    ''' </summary>
    Private Sub KA84_Leave(sender As Object, e As EventArgs) Handles KA84.Leave
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        KA84.Appearance.ForeColor = FARBE_ANZ_V                                         'Vordergrundfarbe 
        KA84.Appearance.BackColor = FARBE_ANZ_H                                         'Hintergrundfarbe 

        iBS_SetStatusText("")                                                           'Statuszeile löschen

        Me.Refresh()

        Try
            If KA84.Value = Nothing Then Exit Sub                                       '21.02.07
        Catch ex As Exception
            KA84.Value = ""
            Exit Sub
        End Try

        ' Matching uses exact string equality after trimming the NUMMER cell only.
        For Each Row In KAANZ.Rows                                                      'Kostenartenliste durchsuchen
            If iBSStr(Row.Cells("NUMMER").Value).Trim = KA84.Value Then                 'Text nachvollziehen
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA84.Value & "' ist nicht vorhanden!")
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
        '07.01.14_
        ASK()
        ' The field is emptied and refocused after ASK returns, so an invalid KA84 code never
        ' stays in the field.
        KA84.Value = Nothing
        KA84.Focus()
        '_07.01.14
    End Sub

    ''' <summary>
    ''' Enter handler for KA85, the last cost-type field. It preselects the KAANZ row matching the
    ''' stored code.
    ''' </summary>
    Private Sub KA85_Enter(sender As Object, e As EventArgs) Handles KA85.Enter
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        KA85.Appearance.ForeColor = FARBE_AKT_V
        KA85.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart der Spalte 8..")
        Me.Refresh()
        If iBSStr(KA85.Value) = "" Then Exit Sub
        For Each Row In KAANZ.Rows                                          'Kostenartenliste durchsuchen
            If iBSStr(Row.Cells("NUMMER").Value).Trim = KA85.Value Then     'Text nachvollziehen
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' KA85 ends the cost-type chain: Down or Enter moves on to BPA1, and Up returns to KA84.
    ''' </summary>
    Private Sub KA85_KeyDown(sender As Object, e As KeyEventArgs) Handles KA85.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up           'Pfeil auf
                KA84.Focus()
            Case System.Windows.Forms.Keys.Down         'Pfeil ab
                BPA1.Focus()
            Case System.Windows.Forms.Keys.Right        'Pfeil rechts
            Case System.Windows.Forms.Keys.Left         'Pfeil links
            Case System.Windows.Forms.Keys.PageDown     'Pfeil Bild ab
            Case System.Windows.Forms.Keys.Home         'Pfeil Pos1
            Case 13                                     'Enter
                BPA1.Focus()
            Case 127                                    'Entf-Taste
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End          'Pfeil Ende
        End Select
    End Sub

    ''' <summary>
    ''' Leave validation for KA85. It runs before BPA1_Enter when focus moves on, so an invalid code
    ''' pulls focus back to KA85.
    ''' </summary>
    Private Sub KA85_Leave(sender As Object, e As EventArgs) Handles KA85.Leave
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        KA85.Appearance.ForeColor = FARBE_ANZ_V                                         'Vordergrundfarbe 
        KA85.Appearance.BackColor = FARBE_ANZ_H                                         'Hintergrundfarbe 

        iBS_SetStatusText("")                                                           'Statuszeile löschen

        Me.Refresh()

        Try
            ' Blank values pass without a check, so leaving KA85 empty is accepted.
            If KA85.Value = Nothing Then Exit Sub                                       '21.02.07
        Catch ex As Exception
            KA85.Value = ""
            Exit Sub
        End Try

        For Each Row In KAANZ.Rows                                                      'Kostenartenliste durchsuchen
            If iBSStr(Row.Cells("NUMMER").Value).Trim = KA85.Value Then                 'Text nachvollziehen
                Row.Activated = True
                Row.Selected = True
                Exit Sub
            End If
        Next
        ' Same dialog layout as for the other KA fields, with the KA85 entry quoted in T0.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & KA85.Value & "' ist nicht vorhanden!")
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
        '07.01.14_
        ASK()
        KA85.Value = Nothing
        KA85.Focus()
        '_07.01.14
    End Sub

    ''' <summary>
    ''' BPA1 searches PAANZ instead of KAANZ and accepts either the position number or the short
    ''' text as its key. It has no Leave validation in this class.
    ''' </summary>
    Private Sub BPA1_Enter(sender As Object, e As EventArgs) Handles BPA1.Enter
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        BPA1.Appearance.ForeColor = FARBE_AKT_V
        BPA1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Bedarfspositionsart.")
        Me.Refresh()
        ' A blank entry keeps the current PAANZ selection unchanged.
        If iBSStr(BPA1.Value) = "" Then Exit Sub
        For Each Row In PAANZ.Rows

            ' A row matches when its PNR and the entry are equal after iBSInt, or when KUR equals
            ' the trimmed entry. Or evaluates both sides, so each iBSInt and iBSStr call runs for
            ' every row visited until a match.
            If iBSInt(Row.Cells("PNR").Value) = iBSInt(BPA1.Value) Or iBSStr(Row.Cells("KUR").Value) = iBSStr(BPA1.Value).Trim _
            Then     'Text nachvollziehen
                Row.Activated = True
                Row.Selected = True
                ' Stopping at the first match means that when one row matches by PNR and a later
                ' one by KUR, only the earlier row is selected.
                Exit For '07.12.21
            End If
        Next
    End Sub

    ''' <summary>
    ''' BPA1 navigation: Up returns to KA85, and Down or Enter moves to BPA2. Key value 127 clicks
    ''' F7, as in the KA fields.
    ''' </summary>
    Private Sub BPA1_KeyDown(sender As Object, e As KeyEventArgs) Handles BPA1.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up           'Pfeil auf
                KA85.Focus()
            Case System.Windows.Forms.Keys.Down         'Pfeil ab
                BPA2.Focus()
            Case System.Windows.Forms.Keys.Right        'Pfeil rechts
            Case System.Windows.Forms.Keys.Left         'Pfeil links
            Case System.Windows.Forms.Keys.PageDown     'Pfeil Bild ab
            Case System.Windows.Forms.Keys.Home         'Pfeil Pos1
            Case 13                                     'Enter
                BPA2.Focus()
            Case 127                                    'Entf-Taste
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End          'Pfeil Ende
        End Select
    End Sub

End Class
