' Drives keyboard navigation, highlighting and grid lookup for the payment-term (ZB),
' revenue-account (ELKO) and cost-centre (KOST) fields and the two check boxes CB_P13 and CB_P14.
' Each text field's Enter handler raises `ebene` from 1 to 2 through L_SCHALTEN, shows its own
' lookup grid, hides the other grids, resets the grid filter with SUCHEN and marks the field
' active. TextChanged narrows the grid through SUCHEN as the user types. On Return, KeyDown looks
' for the row matching the typed code before moving focus on. Leave restores the colours. Whenever
' `ebene` exceeds 2, the Enter and Leave handlers do nothing.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Arrow keys move focus: up goes to USTNR and down goes to ELKO. Right, left, Page Down, Home
    ''' and End are listed but do nothing; `e.Handled` is never set, so the control still gets those
    ''' keys.
    ''' </summary>
    Private Sub ZB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZB.KeyDown

        Select Case e.KeyValue
            Case 38  ' ->Pfeiltaste oben
                USTNR.Focus()
            Case 40  ' ->Pfeiltaste unten
                ELKO.Focus()
            Case 39  ' ->Pfeiltaste rechts
            Case 37  ' ->Pfeiltaste links
            Case 34  ' ->Bild unten
            Case 36  ' ->Pos1
            ' Return looks up the typed payment term in ZBANZ, then moves on to ELKO.
            Case 13 '->RETURN
                ' An empty ZB skips the lookup but still falls through to ELKO.Focus below.
                If ZB.Value = "" Then
                Else
                    Try
                        ' The filter on dvGLZB is cleared first so the loop below sees every row,
                        ' not just the rows left by earlier typing.
                        SUCHEN(dvGLZB, "", False)
                        Dim GZB As Infragistics.Win.UltraWinGrid.RowEnumerator = ZBANZ.Rows.GetEnumerator()
                        Dim gZBzeile As UltraGridRow
                        ' Rows before the match are deactivated and deselected as the loop passes
                        ' them. The loop stops at the first row whose ZB cell equals the trimmed
                        ' input, so rows after that match keep their state.
                        While GZB.MoveNext()
                            gZBzeile = CType(GZB.Current, UltraGridRow)
                            If iBSStr(gZBzeile.Cells("ZB").Value) = iBSStr(ZB.Value).Trim Then
                                gZBzeile.Activated = True
                                gZBzeile.Selected = True
                                ' Scrolls to ZBANZ.ActiveRow, which is the row just activated, so
                                ' the match becomes visible in the grid.
                                ZBANZ.ActiveRowScrollRegion.ScrollRowIntoView(ZBANZ.ActiveRow)
                                Exit While
                            Else
                                gZBzeile.Activated = False
                                gZBzeile.Selected = False
                            End If
                        End While
                    Catch ex0 As Exception
                        ' Runs only when the search or the grid walk throws. If a value simply has
                        ' no matching row, no exception occurs and focus still moves to ELKO.
                        ' ASKText is rebuilt from empty so no slot from an earlier prompt
                        ' survives. Only T0, B0 and BI get non-empty values.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Zahlungsbedingung '" & ZB.Value & "' ist nicht vorhanden!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        Call ASK()
                        ' Focus returns to ZB. Exit Sub skips the ELKO.Focus that would otherwise
                        ' follow the Select.
                        ZB.Focus()
                        Exit Sub
                    End Try
                End If
                ELKO.Focus()
            ' Key value 127 runs the F7 button's click handler, the same as in the other KeyDown
            ' handlers here.
            Case 127
                F7.PerformClick()
            Case 35  ' ->Ende
        End Select

    End Sub
    ''' <summary>
    ''' Restores ZB to the display colours and clears the status text, unless `ebene` is above 2.
    ''' </summary>
    Private Sub ZB_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZB.Leave
        If ebene > 2 Then Exit Sub
        ZB.Appearance.ForeColor = FARBE_ANZ_V
        ZB.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' This check runs after the default background is set, so when the WIF menu item is ticked
        ' its colour wins.
        If tsm_WIF_ZNR.Checked Then ZB.Appearance.BackColor = WIFFarbe
    End Sub

    ''' <summary>
    ''' Shows the FSANZ account grid when the lookup button is clicked. The StartMerker guard stops
    ''' this during start-up.
    ''' </summary>
    Private Sub B_ELKO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ELKO.Click
        If StartMerker = True Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        SUCHEN(dvFISACH, "", False)
        ' The width is the splitter's total width minus SplitterDistance. For example, 1000 − 300
        ' gives 700. It is set again after Show, so the value holds once the grid is visible.
        FSANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        RKANZ.Hide()
        FIANZ.Visible = False
        MWANZ.Hide()
        ZBANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()
        FSANZ.Show()
        FSANZ.Focus()
        FSANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
    End Sub
    ''' <summary>
    ''' Filters dvFISACH as the user types. A leading '#' is stripped and the flag is passed as
    ''' True; text without it is passed as is with False. For example, "#84" calls SUCHEN(dvFISACH,
    ''' "84", True), while "84" calls SUCHEN(dvFISACH, "84", False). Empty input clears the filter.
    ''' </summary>
    Private Sub ELKO_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ELKO.TextChanged
        Dim nSt As String = iBSStr(ELKO.Value).Trim
        Dim ifound As Boolean = True
        If nSt = "" Then
            SUCHEN(dvFISACH, "", False)
        Else
            If nSt.Substring(0, 1) = "#" Then
                Dim mstlen As Integer = nSt.Length
                ' A lone "#" leaves the current filter untouched until more characters follow.
                If mstlen = 1 Then
                    Exit Sub
                Else
                    ifound = True
                    nSt = nSt.Substring(1, mstlen - 1)
                End If
            Else
                ifound = False
            End If
            SUCHEN(dvFISACH, nSt, ifound)
        End If
    End Sub
    ''' <summary>
    ''' On entry, switches the lookup area to the account grid FSANZ and tries to activate the row
    ''' for the current ELKO value.
    ''' </summary>
    Private Sub ELKO_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ELKO.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        RKANZ.Hide()
        FIANZ.Visible = False
        MWANZ.Hide()
        ZBANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()
        FSANZ.Show()
        FSANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        SUCHEN(dvFISACH, "", False)
        ' The row match uses the plain string of each value, with no trimming. When a match is
        ' found, Exit Sub leaves before AKT_FELD, the active colours and the status text are set.
        If iBSInt(ELKO.Value) > 0 Then

            Dim GKTO As Infragistics.Win.UltraWinGrid.RowEnumerator = FSANZ.Rows.GetEnumerator()
            Dim gFIKTOzeile As UltraGridRow
            While GKTO.MoveNext()
                gFIKTOzeile = CType(GKTO.Current, UltraGridRow)
                If gFIKTOzeile.Cells("KTO").Value.ToString = ELKO.Value.ToString Then
                    gFIKTOzeile.Activated = True
                    Exit Sub
                End If
            End While
        End If
        ' AKT_FELD records which field is current; the other Enter handlers set their own names.
        AKT_FELD = "ELKO"
        ELKO.Appearance.ForeColor = FARBE_AKT_V
        ELKO.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Erlöskonto bei automatischer Verbuchung")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Arrow up goes to CB_MONAT. Arrow down goes to KOST when ELKO is empty, otherwise into the
    ''' FSANZ grid so the user can pick a row.
    ''' </summary>
    Private Sub ELKO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ELKO.KeyDown
        Select Case e.KeyValue
            Case 38  ' ->Pfeiltaste oben
                CB_MONAT.Focus()
            Case 40  ' ->Pfeiltaste unten
                If ELKO.Value = "" Then
                    KOST.Focus()
                Else
                    FSANZ.Focus()
                End If
            Case 39  ' ->Pfeiltaste rechts
            Case 37  ' ->Pfeiltaste links
            Case 34  ' ->Bild unten
            Case 36  ' ->Pos1
            Case 127
                F7.PerformClick()
            Case 35  ' ->Ende
            Case 13 '->RETURN
                If ELKO.Value = "" Then
                Else
                    ' A value that iBSInt turns into 0 skips the lookup, and focus goes straight
                    ' to CB_P13.
                    Dim iKONTO As Integer = iBSInt(ELKO.Value)
                    If iKONTO <> 0 Then
                        Try
                            ' The tax number comes from the FSANZ row that matches the account.
                            SUCHEN(dvFISACH, "", False)
                            Dim GKTO As Infragistics.Win.UltraWinGrid.RowEnumerator = FSANZ.Rows.GetEnumerator()
                            Dim gFIKTOzeile As UltraGridRow
                            While GKTO.MoveNext()
                                gFIKTOzeile = CType(GKTO.Current, UltraGridRow)
                                If iBSStr(gFIKTOzeile.Cells("KTO").Value) = iBSStr(ELKO.Value).Trim Then
                                    ' USTNR is overwritten only when the row's SL_UST is positive.
                                    ' A zero or empty SL_UST keeps the tax number already entered.
                                    If iBSInt(gFIKTOzeile.Cells("SL_UST").Value) > 0 Then
                                        USTNR.Value = iBSInt(gFIKTOzeile.Cells("SL_UST").Value)
                                    End If
                                    gFIKTOzeile.Activated = True
                                    gFIKTOzeile.Selected = True
                                    FSANZ.ActiveRowScrollRegion.ScrollRowIntoView(FSANZ.ActiveRow)
                                    Exit While
                                Else
                                    ' As in ZB_KeyDown, only the rows before the match are reset.
                                    gFIKTOzeile.Activated = False
                                    gFIKTOzeile.Selected = False
                                End If
                            End While
                        Catch ex0 As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Das Konto '" & ELKO.Value & "' ist nicht vorhanden!")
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
                            PutItemID(ASKText, "BI", "!")
                            DollarStatus = 0
                            Call ASK()
                            ELKO.Focus()
                            Exit Sub
                        End Try
                    End If
                End If
                ' Reached after a successful lookup, after an empty field, and after a zero
                ' account number. Only the exception path stays on ELKO.
                CB_P13.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' For customers whose abbreviation contains the marker tested here, the entered account must
    ''' appear among the FSANZ rows. The comparison is by integer value, so "0084" matches 84.
    ''' </summary>
    Private Sub ELKO_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ELKO.Leave
        If iBSVariable.GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 Then
            ' FSANZ is walked as it stands, with no SUCHEN reset. Rows hidden by the current
            ' filter text are therefore part of what is checked.
            Dim GKTO As Infragistics.Win.UltraWinGrid.RowEnumerator = FSANZ.Rows.GetEnumerator()
            Dim gFIKTOzeile As UltraGridRow
            Dim vorhanden As Boolean = False
            While GKTO.MoveNext()
                gFIKTOzeile = CType(GKTO.Current, UltraGridRow)
                If iBSInt(gFIKTOzeile.Cells("KTO").Value) = iBSInt(ELKO.Value) Then
                    vorhanden = True
                    Exit While
                End If
            End While
            If vorhanden = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das eingegebene Erlöskonto '" & iBSInt(ELKO.Value) & "' steht nicht auf der Liste der angezeigten Erlöskonten!")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                Call ASK()
                ' Clearing ELKO and exiting early skips the colour reset below, so the field keeps
                ' its active colours after the warning.
                ELKO.Value = ""
                Exit Sub
            End If
        End If
        ' The `ebene` guard sits after the customer check, so that check runs at every `ebene`.
        If ebene > 2 Then Exit Sub
        ELKO.Appearance.ForeColor = FARBE_ANZ_V
        ELKO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If tsm_WIF_EKO.Checked Then ELKO.Appearance.BackColor = WIFFarbe
    End Sub

    ''' <summary>
    ''' Shows the cost-centre grid KSANZ. Unlike the ELKO handlers, this one does not hide MBANZ.
    ''' </summary>
    Private Sub B_KOST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_KOST.Click
        If StartMerker = True Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        SUCHEN(dvBBKSTK, "", False)
        KSANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        MWANZ.Hide()
        ZBANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        GWANZ.Hide()
        KSANZ.Show()
        KSANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        ' The height leaves 30 pixels below the horizontal splitter position. For example, a
        ' distance of 400 gives a height of 370.
        KSANZ.Height = SPLITTER_HOR.SplitterDistance - 30
        KSANZ.Focus()
    End Sub
    ''' <summary>
    ''' Applies the same '#' prefix rule as ELKO_TextChanged, but to dvBBKSTK. For example, "#12"
    ''' calls SUCHEN(dvBBKSTK, "12", True).
    ''' </summary>
    Private Sub KOST_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOST.TextChanged
        Dim nSt As String = iBSStr(KOST.Value).Trim
        Dim ifound As Boolean = True
        If nSt = "" Then
            SUCHEN(dvBBKSTK, "", False)
        Else
            If nSt.Substring(0, 1) = "#" Then
                Dim mstlen As Integer = nSt.Length
                If mstlen = 1 Then
                    Exit Sub
                Else
                    ifound = True
                    nSt = nSt.Substring(1, mstlen - 1)
                End If
            Else
                ifound = False
            End If
            SUCHEN(dvBBKSTK, nSt, ifound)
        End If
    End Sub
    ''' <summary>
    ''' Mirrors ELKO_Enter for cost centres: it shows KSANZ and resets its filter before looking for
    ''' the row.
    ''' </summary>
    Private Sub KOST_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KOST.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        MWANZ.Hide()
        ZBANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        GWANZ.Hide()
        KSANZ.Show()
        KSANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        KSANZ.Height = SPLITTER_HOR.SplitterDistance - 30
        SUCHEN(dvBBKSTK, "", False)
        ' Matching compares the KNR cell's string with KOST's string. On a hit, Exit Sub skips
        ' setting AKT_FELD, the colours and the status text.
        If iBSInt(KOST.Value) > 0 Then

            Dim GKST As Infragistics.Win.UltraWinGrid.RowEnumerator = KSANZ.Rows.GetEnumerator()
            Dim gKSTzeile As UltraGridRow
            While GKST.MoveNext()
                gKSTzeile = CType(GKST.Current, UltraGridRow)
                If gKSTzeile.Cells("KNR").Value.ToString = KOST.Value.ToString Then
                    gKSTzeile.Activated = True
                    Exit Sub
                End If
            End While
        End If
        AKT_FELD = "KOST"
        KOST.Appearance.ForeColor = FARBE_AKT_V
        KOST.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenstelle bei automatischer Verbuchung")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Arrow up returns to ELKO. Arrow down goes to PROJEKT when KOST is empty, otherwise into the
    ''' KSANZ grid.
    ''' </summary>
    Private Sub KOST_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KOST.KeyDown
        Select Case e.KeyValue
            Case 38  ' ->Pfeiltaste oben
                ELKO.Focus()
            Case 40  ' ->Pfeiltaste unten
                If KOST.Value = "" Then
                    PROJEKT.Focus()
                Else
                    KSANZ.Focus()
                End If
            Case 39  ' ->Pfeiltaste rechts
            Case 37  ' ->Pfeiltaste links
            Case 34  ' ->Bild unten
            Case 36  ' ->Pos1
            Case 127
                F7.PerformClick()
            Case 35  ' ->Ende
            Case 13 '->RETURN
                If KOST.Value = "" Then
                Else
                    Dim iKOST As Integer = iBSInt(KOST.Value)
                    ' As with ELKO, a value that converts to 0 skips the lookup and goes on to
                    ' PROJEKT.
                    If iKOST <> 0 Then
                        Try
                            SUCHEN(dvBBKSTK, "", False)
                            Dim GKST As Infragistics.Win.UltraWinGrid.RowEnumerator = KSANZ.Rows.GetEnumerator()
                            Dim gKSTzeile As UltraGridRow
                            While GKST.MoveNext()
                                gKSTzeile = CType(GKST.Current, UltraGridRow)
                                ' The KNR cell is compared with the trimmed input as strings, so
                                ' leading zeros must match exactly.
                                If iBSStr(gKSTzeile.Cells("KNR").Value) = iBSStr(KOST.Value).Trim Then
                                    gKSTzeile.Activated = True
                                    gKSTzeile.Selected = True
                                    KSANZ.ActiveRowScrollRegion.ScrollRowIntoView(KSANZ.ActiveRow)
                                    Exit While
                                Else
                                    gKSTzeile.Activated = False
                                    gKSTzeile.Selected = False
                                End If
                            End While
                        Catch ex0 As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Kostenstelle '" & KOST.Value & "' ist nicht vorhanden!")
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
                            PutItemID(ASKText, "BI", "!")
                            DollarStatus = 0
                            Call ASK()
                            KOST.Focus()
                            Exit Sub
                        End Try
                    End If
                End If
                ' Return ends on PROJEKT whether or not a row matched. Only an exception keeps
                ' focus on KOST.
                PROJEKT.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The WIF colour is applied here before Refresh, while ZB_Leave and ELKO_Leave apply it after.
    ''' </summary>
    Private Sub KOST_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KOST.Leave
        If ebene > 2 Then Exit Sub
        KOST.Appearance.ForeColor = FARBE_ANZ_V
        KOST.Appearance.BackColor = FARBE_ANZ_H
        If tsm_WIF_KST.Checked Then KOST.Appearance.BackColor = WIFFarbe
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Ticking the box copies the tax number from the tsm_UST_P13 menu text into USTNR, but only if
    ''' that text converts to a positive integer. Unticking leaves USTNR unchanged.
    ''' </summary>
    Private Sub CB_P13_CheckedChanged(sender As Object, e As EventArgs) Handles CB_P13.CheckedChanged
        If CB_P13.Checked = True Then
            If iBSInt(tsm_UST_P13.Text) > 0 Then
                USTNR.Value = iBSInt(tsm_UST_P13.Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A check box has no Appearance object, so BackColor is set directly; the lookup grids are
    ''' left as they are.
    ''' </summary>
    Private Sub CB_P13_Enter(sender As Object, e As EventArgs) Handles CB_P13.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        AKT_FELD = "CB_P13"
        iBS_SetStatusText("Aktiviert: Die Umsatzsteuer wird für diese Rechnung auf Null gesetzt [§13b UStG]")
        Me.Refresh()
        CB_P13.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up goes to USTNR; both down and Return go to CB_P14.
    ''' </summary>
    Private Sub CB_P13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_P13.KeyDown
        Select Case e.KeyValue
            Case 38  ' ->Pfeiltaste oben
                USTNR.Focus()
            Case 40  ' ->Pfeiltaste unten
                CB_P14.Focus()
            Case 39  ' ->Pfeiltaste rechts
            Case 37  ' ->Pfeiltaste links
            Case 34  ' ->Bild unten
            Case 36  ' ->Pos1
            Case 13 '->RETURN
                CB_P14.Focus()
            Case 127
                F7.PerformClick()
                Exit Select
            Case 35  ' ->Ende
        End Select
    End Sub
    ''' <summary>
    ''' Restores a fixed light grey (ARGB 255, 240, 240, 240) instead of FARBE_ANZ_H. The WIF colour
    ''' overrides it when the matching menu item is ticked.
    ''' </summary>
    Private Sub CB_P13_Leave(sender As Object, e As EventArgs) Handles CB_P13.Leave
        If ebene > 2 Then Exit Sub
        CB_P13.BackColor = Color.FromArgb(255, 240, 240, 240)
        If tsm_WIF_P13.Checked Then CB_P13.BackColor = WIFFarbe
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Marks CB_P14 as the active field and shows its hint. Like CB_P13, it raises `ebene` from 1
    ''' to 2 first.
    ''' </summary>
    Private Sub CB_P14_Enter(sender As Object, e As EventArgs) Handles CB_P14.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If
        AKT_FELD = "CB_P14"
        iBS_SetStatusText("Aktiviert: Der Text für das Schwarzarbeitsbekämpfungsgesetz nach §14b wird gedruckt")
        Me.Refresh()
        CB_P14.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes back to CB_P13; down and Return go to CB_MONAT. ELKO's arrow-up also leads to
    ''' CB_MONAT.
    ''' </summary>
    Private Sub CB_P14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_P14.KeyDown
        Select Case e.KeyValue
            Case 38  ' ->Pfeiltaste oben
                CB_P13.Focus()
            Case 40  ' ->Pfeiltaste unten
                CB_MONAT.Focus()
            Case 39  ' ->Pfeiltaste rechts
            Case 37  ' ->Pfeiltaste links
            Case 34  ' ->Bild unten
            Case 36  ' ->Pos1
            Case 13 '->RETURN
                CB_MONAT.Focus()
            Case 127
                F7.PerformClick()
                Exit Select
            Case 35  ' ->Ende
        End Select
    End Sub

End Class
