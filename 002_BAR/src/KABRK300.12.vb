' Keyboard navigation and highlighting for the address block, the two text fields TEXT_01 and
' TEXT_08, and the date field RDATUM of KABRK300. Enter handlers record the focused field in
' AKT_FELD, paint it with the active colors and call L_GRID_EA. Leave handlers restore the display
' colors, and each KeyDown handler maps Up, Down and Enter to a fixed field order and forwards key
' value 127 to F7. The shared level ebene gates most of them: above 2 they do nothing, and
' entering a field while it is 1 raises it to 2 and calls L_SCHALTEN. TEXT_01 and TEXT_08 also use
' the MBANZ grid to swap an entered OZ code for its BZ text on leave, and they share F8_Merker so
' that pressing F8 skips their next Leave.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Eigene Variablen "
#End Region


#Region "AG_NAME1 - Anschriftendaten"
    '------------------------------------------------------------------------------
    '   AG_NAME1
    '--------------------------------------------------------------------------
    Private Sub AG_NAME1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME1.KeyDown
        ' Down and Enter skip the other address fields and jump straight to TEXT_01, and Up goes
        ' to AG_ANREDE. The empty cases do nothing, and since e.Handled is never set, every key
        ' still gets the editor's own handling.
        Select Case e.KeyValue
            Case 38 'Hoch
                AG_ANREDE.Focus()
            Case 40 'Runter
                TEXT_01.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild runter
            Case 36 'pos 1
            Case 13 'Enter
                TEXT_01.Focus()
            Case 127  'Entf
                ' Key value 127 is turned into a click on F7, the same in every KeyDown handler in
                ' this class.
                F7.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    Private Sub AG_NAME1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME1.Leave
        ' Above level 2 the field keeps its current colors and no address is loaded.
        If ebene > 2 Then Exit Sub
        AG_NAME1.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' When iBSInt of the entry is greater than zero, that number goes to L_LESE_AD and focus
        ' jumps past the rest of the address to TEXT_01. Otherwise nothing is loaded and focus
        ' stays wherever the user sent it.
        If iBSInt(AG_NAME1.Value) > 0 Then
            L_LESE_AD(iBSInt(AG_NAME1.Value))
            TEXT_01.Focus()
        End If
    End Sub
#End Region

#Region "AG_NAME2 - Anschriftendaten"

    '--------------------------------------------------------------------------
    '   AG_NAME2
    '--------------------------------------------------------------------------
    Private Sub AG_NAME2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME2.Enter
        ' Above level 2 entering does nothing: the field is not highlighted and AKT_FELD keeps
        ' naming the previous field.
        If ebene > 2 Then Exit Sub
        ' The first field entered at level 1 raises ebene to 2 and triggers L_SCHALTEN exactly
        ' once, and later entries at level 2 skip this.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' AKT_FELD is set and the field is painted before L_GRID_EA runs, so that call already
        ' sees this field as current.
        AKT_FELD = "AG_NAME2"
        AG_NAME2.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_GRID_EA()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter keep the order AG_NAME1, AG_NAME2, AG_NAME3. Down from AG_NAME1 never
    ''' reaches this field, so it is entered only by Up from AG_NAME3, by mouse or by tab order.
    ''' </summary>
    Private Sub AG_NAME2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME2.KeyDown
        Select Case e.KeyValue
            Case 38 'Hoch
                AG_NAME1.Focus()
            Case 40 'Runter
                AG_NAME3.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild runter
            Case 36 'pos 1
            Case 13 'Enter
                AG_NAME3.Focus()
            Case 127  'Entf
                F7.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    ''' <summary>
    ''' Unlike AG_NAME1, leaving this field only resets colors and triggers no lookup.
    ''' </summary>
    Private Sub AG_NAME2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME2.Leave
        If ebene > 2 Then Exit Sub
        AG_NAME2.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "AG_NAME3 - Anschriftendaten"

    '--------------------------------------------------------------------------
    '   AG_NAME3
    '--------------------------------------------------------------------------
    Private Sub AG_NAME3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME3.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_NAME3"
        AG_NAME3.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_GRID_EA()
    End Sub

    ''' <summary>
    ''' Enter moves on like Down, so repeated Enter walks the address block from top to bottom.
    ''' </summary>
    Private Sub AG_NAME3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME3.KeyDown
        Select Case e.KeyValue
            Case 38 'Hoch
                AG_NAME2.Focus()
            Case 40 'Runter
                AG_NAME4.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild runter
            Case 36 'pos 1
            Case 13 'Enter
                AG_NAME4.Focus()
            Case 127  'Entf
                F7.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    Private Sub AG_NAME3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME3.Leave
        If ebene > 2 Then Exit Sub
        AG_NAME3.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "AG_NAME4 - Anschriftendaten"

    '--------------------------------------------------------------------------
    '   AG_NAME4
    '--------------------------------------------------------------------------
    Private Sub AG_NAME4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME4.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_NAME4"
        AG_NAME4.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_GRID_EA()
    End Sub

    ''' <summary>
    ''' Down and Enter continue from the last name line to the street field AG_STR.
    ''' </summary>
    Private Sub AG_NAME4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME4.KeyDown
        Select Case e.KeyValue
            Case 38 'Hoch
                AG_NAME3.Focus()
            Case 40 'Runter
                AG_STR.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild runter
            Case 36 'pos 1
            Case 13 'Enter
                AG_STR.Focus()
            Case 127  'Entf
                F7.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    Private Sub AG_NAME4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME4.Leave
        If ebene > 2 Then Exit Sub
        AG_NAME4.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "AG_STR - Anschriftendaten"

    '--------------------------------------------------------------------------
    '   AG_STR
    '--------------------------------------------------------------------------
    Private Sub AG_STR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_STR.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_STR"
        AG_STR.Appearance.ForeColor = FARBE_AKT_V
        AG_STR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_GRID_EA()
    End Sub

    ''' <summary>
    ''' AG_STR sits between AG_NAME4 and AG_LKZ in the arrow-key order.
    ''' </summary>
    Private Sub AG_STR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_STR.KeyDown
        Select Case e.KeyValue
            Case 38 'Hoch
                AG_NAME4.Focus()
            Case 40 'Runter
                AG_LKZ.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild runter
            Case 36 'pos 1
            Case 13 'Enter
                AG_LKZ.Focus()
            Case 127  'Entf
                F7.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    Private Sub AG_STR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_STR.Leave
        If ebene > 2 Then Exit Sub
        AG_STR.Appearance.ForeColor = FARBE_ANZ_V
        AG_STR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "AG_LKZ - Anschriftendaten"

    '--------------------------------------------------------------------------
    '   AG_LKZ
    '--------------------------------------------------------------------------
    Private Sub AG_LKZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_LKZ.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_LKZ"
        AG_LKZ.Appearance.ForeColor = FARBE_AKT_V
        AG_LKZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_GRID_EA()
    End Sub

    ''' <summary>
    ''' AG_LKZ leads on to AG_PLZ, and Up returns to AG_STR.
    ''' </summary>
    Private Sub AG_LKZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_LKZ.KeyDown
        Select Case e.KeyValue
            Case 38 'Hoch
                AG_STR.Focus()
            Case 40 'Runter
                AG_PLZ.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild runter
            Case 36 'pos 1
            Case 13 'Enter
                AG_PLZ.Focus()
            Case 127  'Entf
                F7.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    ''' <summary>
    ''' This Leave has no ebene check, so colors and status text are reset even above level 2,
    ''' unlike the name and street fields.
    ''' </summary>
    Private Sub AG_LKZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_LKZ.Leave
        AG_LKZ.Appearance.ForeColor = FARBE_ANZ_V
        AG_LKZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "AG_PLZ - Anschriftendaten"

    '--------------------------------------------------------------------------
    '   AG_PLZ
    '--------------------------------------------------------------------------
    Private Sub AG_PLZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_PLZ.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_PLZ"
        AG_PLZ.Appearance.ForeColor = FARBE_AKT_V
        AG_PLZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_GRID_EA()
    End Sub

    Private Sub AG_PLZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_PLZ.KeyDown
        Select Case e.KeyValue
            Case 38 'Hoch
                AG_LKZ.Focus()
            Case 40 'Runter
                AG_ORT.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild runter
            Case 36 'pos 1
            Case 13 'Enter
                AG_ORT.Focus()
            Case 127  'Entf
                F7.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    ''' <summary>
    ''' Like AG_LKZ, this resets colors at every level.
    ''' </summary>
    Private Sub AG_PLZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_PLZ.Leave
        AG_PLZ.Appearance.ForeColor = FARBE_ANZ_V
        AG_PLZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "AG_ORT - Anschriftendaten"

    '--------------------------------------------------------------------------
    '   AG_ORT
    '--------------------------------------------------------------------------
    Private Sub AG_ORT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_ORT.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_ORT"
        AG_ORT.Appearance.ForeColor = FARBE_AKT_V
        AG_ORT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_GRID_EA()
    End Sub

    ''' <summary>
    ''' AG_ORT ends the address block: Down and Enter go to TEXT_01, while Up from TEXT_01 goes to
    ''' AG_NAME1 rather than back here.
    ''' </summary>
    Private Sub AG_ORT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_ORT.KeyDown
        Select Case e.KeyValue
            Case 38 'Hoch
                AG_PLZ.Focus()
            Case 40 'Runter
                TEXT_01.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild runter
            Case 36 'pos 1
            Case 13 'Enter
                TEXT_01.Focus()
            Case 127  'Entf
                F7.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    ''' <summary>
    ''' Same unconditional reset as AG_LKZ and AG_PLZ.
    ''' </summary>
    Private Sub AG_ORT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_ORT.Leave
        AG_ORT.Appearance.ForeColor = FARBE_ANZ_V
        AG_ORT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "TEXT_01 - Texte"
    '--------------------------------------------------------------------------
    '   TEXT_01 - Beschreibung der Leistung
    '--------------------------------------------------------------------------
    Private Sub TEXT_01_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_01.MouseEnter
        ' While the pointer is over TEXT_01, B_ERW_INFO shows its full text at a fixed size of 212
        ' by 150 and a fixed location, whatever height TEXT_01 currently has.
        B_ERW_INFO.Visible = True
        B_ERW_INFO.Width = 212
        B_ERW_INFO.Height = 150
        B_ERW_INFO.Location = New Point(567, 138)
        B_ERW_INFO.Text = CStr(TEXT_01.Value)
    End Sub

    Private Sub TEXT_01_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_01.MouseLeave
        ' Hidden again here and also by TEXT_08_Enter.
        B_ERW_INFO.Visible = False
    End Sub

    Private Sub TEXT_01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_01.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "TEXT_01"
        ' MBANZ is shown and given the splitter width minus the splitter distance. For example, a
        ' 900-pixel SPLITTER_OVT with distance 600 gives a 300-pixel grid.
        MBANZ.Show()
        MBANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        ' The value on entry is kept so that Leave copies the text to RichTextBox only if it
        ' changed.
        TEXT_01_ORG = TEXT_01.Value
        TEXT_01.Appearance.ForeColor = FARBE_AKT_V
        TEXT_01.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Beschreibung der Leistung")
        Me.Refresh()
        ' The first checked of tsm_BT1X_01, _02 and _05 picks the edit height of 25, 50 or 125.
        ' With none checked the box grows to 250 and eight neighbouring controls are hidden, all
        ' of which Leave shows again.
        If tsm_BT1X_01.Checked = True Then
            TEXT_01.Height = 25
        ElseIf tsm_BT1X_02.Checked = True Then
            TEXT_08.Hide()
            LB_Bearbeitung.Hide()
            TEXT_01.Height = 50
        ElseIf tsm_BT1X_05.Checked = True Then
            TEXT_08.Hide()
            LB_Bearbeitung.Hide()
            TEXT_01.Height = 125
        Else
            TEXT_08.Hide()
            LB_Bearbeitung.Hide()
            B_ELKO.Hide()
            A_STATUS.Hide()
            B_KOST.Hide()
            R_STATUS.Hide()
            A_PROJEKT.Hide()
            A_KATALOG.Hide()
            TEXT_01.Height = 250
        End If
        L_GRID_EA()
    End Sub

    Private Sub TEXT_01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_01.KeyDown
        Select Case e.KeyValue
            Case 38 'Hoch
                ' Arrow and Enter navigation from the text fields works only while tsm_BT1X is
                ' checked. Otherwise these keys move nowhere and stay with the editor.
                If tsm_BT1X.Checked = True Then AG_NAME1.Focus()
            Case 40 'Runter
                If tsm_BT1X.Checked = True Then TEXT_08.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 33 'bild hoch
            Case 34 'bild runter
            Case 36 'pos 1
            Case 9 'Tab
            Case 13 'Enter
                If tsm_BT1X.Checked = True Then TEXT_08.Focus()
            Case 127  'Entf
                F7.PerformClick()
            ' F8 is clicked first and only then is F8_Merker set. The next Leave of TEXT_01 or
            ' TEXT_08, whichever comes first, consumes the flag, so if focus does not move it
            ' stays set until one of them is left.
            Case 119  'F8
                F8.PerformClick()
                F8_Merker = True
            Case 35 'ende
        End Select
    End Sub

    Private Sub TEXT_01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_01.Leave
        ' After F8 this Leave does nothing but clear the flag: colors, the return to height 25,
        ' the OZ lookup, the RichTextBox copy and re-showing the hidden controls are all skipped.
        If F8_Merker = True Then
            F8_Merker = False
            Exit Sub
        End If
        ' The level check comes after the flag check, so F8_Merker is cleared even above level 2.
        If ebene > 2 Then Exit Sub
        TEXT_01.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_01.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' Returns to the one-line height whichever menu height was used on Enter.
        TEXT_01.Height = 25
        ' A non-empty entry is compared with the OZ cell of each MBANZ row. The entry is trimmed
        ' and upper-cased but OZ is only trimmed, so " ab " matches OZ "AB" but never OZ "ab". The
        ' first match replaces the entry with that row's BZ, and if that assignment throws, the
        ' search goes on with later rows.
        If iBSStr(TEXT_01.Value).Trim <> "" Then                                ' Eingabe ist abgeschlossen
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In MBANZ.Rows
                If iBSStr(row.Cells("OZ").Value).Trim = iBSStr(TEXT_01.Value).Trim.ToUpper Then
                    Try
                        TEXT_01.Value = row.Cells("BZ").Value
                    Catch ex1 As Exception
                        Continue For
                    End Try
                    Exit For
                End If
            Next
        End If
        Try
        Catch ex As Exception
        End Try
        ' Only a value that differs from the one saved on Enter reaches RichTextBox, and that
        ' includes a value just replaced from BZ.
        If TEXT_01.Value <> TEXT_01_ORG Then
            RichTextBox.Text = CStr(TEXT_01.Value)
        End If
        ' Every control that Enter may have hidden is shown again, whichever height mode hid it.
        TEXT_08.Show()
        LB_Bearbeitung.Show()
        B_ELKO.Show()
        A_STATUS.Show()
        B_KOST.Show()
        R_STATUS.Show()
        A_PROJEKT.Show()
        A_KATALOG.Show()
    End Sub
#End Region

#Region "TEXT_08 - PD Texte"

    '--------------------------------------------------------------------------
    '   TEXT_08
    '--------------------------------------------------------------------------
    Private Sub TEXT_08_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_08.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' Hides the box that TEXT_01's MouseEnter may have left visible.
        B_ERW_INFO.Visible = False
        AKT_FELD = "TEXT_08"
        ' MBANZ gets the same width as for TEXT_01, but TEXT_08 keeps its height and hides
        ' nothing.
        MBANZ.Show()
        MBANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        TEXT_08.Appearance.ForeColor = FARBE_AKT_V
        TEXT_08.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Sachbearbeiter oder dgl. ...")
        Me.Refresh()
        L_GRID_EA()
    End Sub

    Private Sub TEXT_08_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXT_08.KeyDown
        Select Case e.KeyValue
            Case 38 'Hoch
                ' With tsm_BT1X checked, Up returns to TEXT_01, and Down or Enter move to DD_ART.
                If tsm_BT1X.Checked = True Then TEXT_01.Focus()
            Case 40 'Runter
                If tsm_BT1X.Checked = True Then DD_ART.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild runter
            Case 36 'pos 1
            Case 9 'Tab
            Case 13 'Enter
                If tsm_BT1X.Checked = True Then DD_ART.Focus()
            Case 127  'Entf
                F7.PerformClick()
            Case 119  'F8
                F8.PerformClick()
                F8_Merker = True
            Case 35 'ende
        End Select
    End Sub

    Private Sub TEXT_08_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXT_08.Leave
        ' Shares F8_Merker with TEXT_01, so an F8 pressed in either field makes whichever of the
        ' two is left next return at once.
        If F8_Merker = True Then
            F8_Merker = False
            Exit Sub
        End If
        If ebene > 2 Then Exit Sub
        TEXT_08.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_08.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' With tsm_WIF_TX8 checked, the background becomes WIFFarbe instead of the display color
        ' set just above.
        If tsm_WIF_TX8.Checked = True Then TEXT_08.Appearance.BackColor = WIFFarbe
        ' Uses the same OZ to BZ lookup in MBANZ as TEXT_01, but the result is not copied into
        ' RichTextBox.
        If iBSStr(TEXT_08.Value).Trim <> "" Then                                ' Eingabe ist abgeschlossen
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In MBANZ.Rows
                If iBSStr(row.Cells("OZ").Value).Trim = iBSStr(TEXT_08.Value).Trim.ToUpper Then
                    Try
                        TEXT_08.Value = row.Cells("BZ").Value
                    Catch ex1 As Exception
                        Continue For
                    End Try
                    Exit For
                End If
            Next
        End If
    End Sub
#End Region

#Region "RDATUM - Rechnungsdatum"

    '--------------------------------------------------------------------------
    '   RDATUM
    '--------------------------------------------------------------------------
    Private Sub RDATUM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDATUM.Enter
        ' Same level gate as the other fields, and a first entry at level 1 also switches to level
        ' 2 here.
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "RDATUM"
        RDATUM.Appearance.ForeColor = FARBE_AKT_V
        RDATUM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Rechnungs- bzw. Druckdatum")
        Me.Refresh()
        L_GRID_EA()
    End Sub

    Private Sub RDATUM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RDATUM.KeyDown
        Select Case e.KeyValue
            ' Up goes to KATALOG. Down, Tab and Enter only put focus on the F8 button without
            ' clicking it, unlike the F8 key in the text fields.
            Case 38 'Hoch
                KATALOG.Focus()
            Case 40 'Runter
                F8.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild runter
            Case 36 'pos 1
            Case 9 'Tab
                F8.Focus()
            Case 13 'Enter
                F8.Focus()
            Case 127  'Entf
                F7.PerformClick()
            Case 35 'ende
        End Select
    End Sub

    ''' <summary>
    ''' Above level 2 the date field keeps its colors and the status text is left as it is.
    ''' </summary>
    Private Sub RDATUM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDATUM.Leave
        If ebene > 2 Then Exit Sub
        RDATUM.Appearance.ForeColor = FARBE_ANZ_V
        RDATUM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region
End Class
