' Event handlers for one group of entry fields on the form: two combo boxes, project number,
' catalogue number, letterhead path, amount paid and payment date. Entering a field first lifts
' `ebene` from 1 to 2 via `L_SCHALTEN`, then stores the field name in `AKT_FELD`, highlights the
' field and sets a status text. Leaving a field restores the normal colours and clears the status
' text. Up, Down and Enter move focus along a fixed neighbour chain, and F16 clicks `F7`. The
' project and catalogue fields re-filter their lookup grids (`PRANZ`, `KTANZ`) through `SUCHEN` as
' the user types, and confirming a project copies defaults from the loaded project record into
' other fields.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Private Sub CB_P14_Leave(sender As Object, e As EventArgs) Handles CB_P14.Leave
        ' At level 3 or higher the handler does nothing, so the box keeps whatever colour it
        ' already has.
        If ebene > 2 Then Exit Sub
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        ' Resets the box to opaque light grey (alpha 255, red, green and blue 240 each).
        CB_P14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        ' This runs after the grey reset so that the WIF colour wins whenever its menu option is
        ' checked.
        If tsm_WIF_P14.Checked Then CB_P14.BackColor = WIFFarbe
    End Sub

    Private Sub CB_MONAT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_MONAT.Enter
        If ebene > 2 Then Exit Sub
        ' Only the first field entered at level 1 switches to level 2 and calls `L_SCHALTEN`, so
        ' later entries skip it.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "CB_MAKRO"
        MyBase.iBS_SetStatusText("Aktiviert: Makroaktivierung.")
        Me.Refresh()
        CB_MONAT.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_MONAT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_MONAT.KeyDown
        ' Up goes back to `CB_P14`, while Down and Enter go on to `KOST`. The empty cases do
        ' nothing, and because `e.Handled` is never set the control still processes those keys
        ' itself.
        Select Case e.KeyValue
            Case Keys.Up
                CB_P14.Focus()
            Case Keys.Down
                KOST.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KOST.Focus()
            ' F16 runs the `F7` button's Click handler, as in the other fields' key handlers.
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Unlike `CB_P14_Leave`, this has no `ebene` guard and no WIF override, so the box is always
    ''' reset to the same grey.
    ''' </summary>
    Private Sub CB_MONAT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_MONAT.Leave
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        CB_MONAT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub B_PROJEKT_Click(sender As Object, e As EventArgs) Handles B_PROJEKT.Click
        ' Clicks are ignored while `StartMerker` is set.
        If StartMerker = True Then Exit Sub
        B_PR_MERKER = True
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' Hides every other lookup grid so that `PRANZ` is the only one shown in the right pane.
        ' `FIANZ` is hidden through `Visible`, which has the same effect as `Hide`.
        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        MWANZ.Hide()
        ZBANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()
        PRANZ.Show()
        ' The grid fills the space right of the splitter. For example, a splitter 1000 wide with
        ' `SplitterDistance` 300 gives a width of 700.
        PRANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        PRANZ.Focus()
        SUCHEN(Me.dvKABPRO, "", False)
        ' The width is set again after `SUCHEN` has reset the filter, so the grid fills the pane
        ' once the search has run.
        PRANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
    End Sub

    Private Sub PROJEKT_TextChanged(sender As Object, e As EventArgs) Handles PROJEKT.TextChanged
        ' The search rule is shared with `KATALOG_TextChanged`. A leading '#' passes the rest of
        ' the text with `bolFromStart` True; any other text is passed whole with False. For
        ' example, "#12" calls `SUCHEN(dv, "12", True)` and "12" calls `SUCHEN(dv, "12", False)`.
        Dim strSuch As String = iBSStr(PROJEKT.Value).Trim
        Dim bolFromStart As Boolean = True
        Dim intLaenge As Integer

        ' Empty text clears the filter so the grid lists every project again.
        If strSuch = "" Then
            SUCHEN(Me.dvKABPRO, "", False)
        Else
            If strSuch.Substring(0, 1) = "#" Then
                intLaenge = strSuch.Length
                ' A lone "#" returns without calling `SUCHEN`, so the previous filter stays in
                ' place until more text follows.
                If intLaenge = 1 Then Exit Sub
                bolFromStart = True
                strSuch = strSuch.Substring(1, intLaenge - 1)
            Else
                bolFromStart = False
            End If
            SUCHEN(Me.dvKABPRO, strSuch, bolFromStart)
        End If
    End Sub

    Private Sub PROJEKT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PROJEKT.Enter
        Dim r As UltraGridRow
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        B_PR_MERKER = True
        AKT_FELD = "PROJEKT"
        PROJEKT.Appearance.ForeColor = FARBE_AKT_V
        PROJEKT.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Projektnummer")
        Me.Refresh()
        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        MWANZ.Hide()
        ZBANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()
        PRANZ.Show()
        PRANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance

        ' An empty field leaves the grid's current filter and active row untouched. Otherwise the
        ' filter is cleared and the first row whose `NUMMER` equals the field value is activated.
        If PROJEKT.Value = "" Then
            Exit Sub
        Else
            SUCHEN(Me.dvKABPRO, "", False)
            For Each r In PRANZ.Rows
                If r.Cells("NUMMER").Value = PROJEKT.Value Then
                    r.Activated = True
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Private Sub PROJEKT_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles PROJEKT.KeyDown
        Dim r As UltraGridRow
        Select Case e.KeyValue
            Case Keys.Up
                KOST.Focus()
            Case Keys.Down
                ' With an empty field, Down skips to `KATALOG`; otherwise it moves into the
                ' project grid so a row can be picked.
                If PROJEKT.Value = "" Then
                    KATALOG.Focus()
                Else
                    PRANZ.Focus()
                End If
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.F16
                F7.PerformClick()
            Case Keys.Home
            Case Keys.Enter
                ' Enter on an empty field hides the project name label and falls through to
                ' `KATALOG.Focus()` below.
                If PROJEKT.Value = "" Then
                    A_PROJEKT.Visible = False
                Else
                    ' Any exception here ends in the "project not found" message, with focus back
                    ' on `PROJEKT`. That includes a grid with no active row, where `ActiveRow` is
                    ' Nothing, and an empty `dtKABPRO` after `L_LESE_PR`, where `Rows(0)` fails.
                    Try
                        ' The grid's active row, not the typed text, decides the project number
                        ' and name that are written back.
                        PROJEKT.Value = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
                        A_PROJEKT.Value = iBSStr(PRANZ.ActiveRow.Cells("KUBEZ1").Value).Trim

                        ' The filter is cleared so the loop below sees every project row, not just
                        ' the filtered ones.
                        SUCHEN(Me.dvKABPRO, "", False)
                        For Each r In PRANZ.Rows
                            ' The first matching row is activated, selected and scrolled into
                            ' view, and the rows checked before it are deactivated and unselected.
                            If iBSStr(r.Cells("NUMMER").Value) = iBSStr(PROJEKT.Value).Trim Then
                                r.Activated = True
                                r.Selected = True
                                PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
                                ' The code below reads row 0 of `dtKABPRO`, so it depends on
                                ' `L_LESE_PR` having filled that table for this project.
                                L_LESE_PR(iBSStr(PROJEKT.Value).Trim)
                                ' Cost centre, ledger account, payment terms and tax number are
                                ' copied only when the project's value is above zero, so blank
                                ' project fields never overwrite existing entries.
                                If iBSInt(Me.dtKABPRO.Rows(0).Item("KOSTENSTELLE")) > 0 Then KOST.Value = iBSInt(Me.dtKABPRO.Rows(0).Item("KOSTENSTELLE"))
                                If iBSInt(Me.dtKABPRO.Rows(0).Item("SACHKONTO")) > 0 Then ELKO.Value = iBSInt(Me.dtKABPRO.Rows(0).Item("SACHKONTO"))
                                If iBSInt(Me.dtKABPRO.Rows(0).Item("ZB")) > 0 Then ZB.Value = iBSInt(Me.dtKABPRO.Rows(0).Item("ZB"))
                                If iBSInt(Me.dtKABPRO.Rows(0).Item("USTNR")) > 0 Then USTNR.Value = iBSInt(Me.dtKABPRO.Rows(0).Item("USTNR"))
                                If iBSStr(Me.dtKABPRO.Rows(0).Item("BAUFUEHRER")).Trim = "" Then
                                Else
                                    TEXT_08.Value = iBSStr(Me.dtKABPRO.Rows(0).Item("BAUFUEHRER")).Trim
                                End If
                                ' Customer and client are taken from the project only when no
                                ' customer is set yet. `L_LESE_AD` then loads the address for the
                                ' new client number.
                                If iBSInt(KD.Value) = 0 Then
                                    KD.Value = iBSInt(Me.dtKABPRO.Rows(0).Item("KDNR"))
                                    AG.Value = iBSInt(Me.dtKABPRO.Rows(0).Item("BAUHERR1"))
                                    L_LESE_AD(iBSInt(AG.Value))
                                End If
                                ' The discount is filled only when the field is empty and the
                                ' project has a non-zero discount. With "###.00", a value of 5
                                ' becomes "5.00" and 0.5 becomes ".50", using the current
                                ' culture's decimal separator.
                                If NACHLASS.Value = "" Then
                                    If iBSDec(Me.dtKABPRO.Rows(0).Item("NL_PRO01")) = 0 Then
                                    Else
                                        NACHLASS.Value = iBSDec(Me.dtKABPRO.Rows(0).Item("NL_PRO01")).ToString("###.00")
                                    End If
                                End If
                                ' Leaving here skips the `KATALOG.Focus()` below, so after a match
                                ' focus stays on `PROJEKT`. If no row matches, the loop ends and
                                ' focus moves to `KATALOG` without any message.
                                Exit Sub
                            Else
                                r.Activated = False
                                r.Selected = False
                            End If
                        Next
                    Catch ex As Exception
                        ' Builds the dialog text item by item with `PutItemID`: the message in T0,
                        ' blank T1 to T5, "OK" as the only non-empty button in B0 to B5, and "!"
                        ' in BI. `DollarStatus` is reset to 0 before `ASK` shows the dialog.
                        BAR_Global.ASKText = ""
                        UFModule.PutItemID(BAR_Global.ASKText, "T0", "Das Projekt '" & PROJEKT.Value & "' ist nicht vorhanden!")
                        UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                        UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        PROJEKT.Focus()
                        Exit Sub
                    End Try
                End If
                KATALOG.Focus()
            Case Keys.End
        End Select
    End Sub

    Private Sub PROJEKT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PROJEKT.Leave
        ' At level 3 or higher the highlight colours are left as they are.
        If ebene > 2 Then Exit Sub
        PROJEKT.Appearance.ForeColor = FARBE_ANZ_V
        PROJEKT.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub B_KATALOG_Click(sender As Object, e As EventArgs) Handles B_KATALOG.Click
        ' Mirrors `B_PROJEKT_Click` for the catalogue grid. Note that `ZBANZ` is not among the
        ' grids hidden here.
        If StartMerker = True Then Exit Sub
        B_KT_MERKER = True
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        MWANZ.Hide()
        PRANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()
        KTANZ.Show()
        KTANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        KTANZ.Focus()
        SUCHEN(Me.dvKASKAT, "", False)
        KTANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
    End Sub

    ''' <summary>
    ''' Same '#' search rule as `PROJEKT_TextChanged`, applied to the catalogue view.
    ''' </summary>
    Private Sub KATALOG_TextChanged(sender As Object, e As EventArgs) Handles KATALOG.TextChanged
        Dim strSuch As String = iBSStr(KATALOG.Value).Trim
        Dim bolFromStart As Boolean = True
        Dim intLaenge As Integer

        If strSuch = "" Then
            SUCHEN(Me.dvKASKAT, "", False)
        Else
            If strSuch.Substring(0, 1) = "#" Then
                intLaenge = strSuch.Length
                If intLaenge = 1 Then Exit Sub
                bolFromStart = True
                strSuch = strSuch.Substring(1, intLaenge - 1)
            Else
                bolFromStart = False
            End If
            SUCHEN(Me.dvKASKAT, strSuch, bolFromStart)
        End If
    End Sub

    Private Sub KATALOG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KATALOG.Enter
        Dim r As UltraGridRow
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        B_KT_MERKER = True
        AKT_FELD = "KATALOG"
        KATALOG.Appearance.ForeColor = FARBE_AKT_V
        KATALOG.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Katalognummer des Materialkataloges")
        Me.Refresh()
        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        MWANZ.Hide()
        ZBANZ.Hide()
        PRANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()
        KTANZ.Show()
        KTANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        ' An empty field keeps the current filter. Otherwise the filter is cleared and the first
        ' row whose `NUMMER` equals the field value is activated.
        If KATALOG.Value = "" Then
            Exit Sub
        Else
            SUCHEN(Me.dvKASKAT, "", False)
            For Each r In KTANZ.Rows
                If r.Cells("NUMMER").Value = KATALOG.Value Then
                    r.Activated = True
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Private Sub KATALOG_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KATALOG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                PROJEKT.Focus()
            Case Keys.Down
                ' With an empty field, Down skips to `BRIEFBOGEN`; otherwise it moves into the
                ' catalogue grid.
                If KATALOG.Value = "" Then
                    BRIEFBOGEN.Focus()
                Else
                    KTANZ.Focus()
                End If
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.F16
                F7.PerformClick()
            Case Keys.Home
            Case Keys.Enter

                ' Enter always moves on and then loads the catalogue with the trimmed field text,
                ' even when that text is empty or not in the grid.
                BRIEFBOGEN.Focus()
                L_LESE_KT(iBSStr(KATALOG.Value).Trim)
            Case Keys.End
        End Select
    End Sub

    Private Sub KATALOG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KATALOG.Leave
        If ebene > 2 Then Exit Sub
        KATALOG.Appearance.ForeColor = FARBE_ANZ_V
        KATALOG.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub B_BRIEFBOGEN_Click(sender As Object, e As EventArgs) Handles B_BRIEFBOGEN.Click
        ' Unlike the project and catalogue buttons, this button is gated by `ebene` rather than
        ' `StartMerker`.
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        OFD.Filter = "Alle(*.*)|*.*"
        ' The dialog opens on the current path. `CheckFileExists` allows only existing files to be
        ' confirmed, and Cancel leaves the field unchanged.
        OFD.FileName = BRIEFBOGEN.Value
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        If OFD.ShowDialog() = DialogResult.OK Then
            BRIEFBOGEN.Value = OFD.FileName
        End If
    End Sub

    Private Sub BRIEFBOGEN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BRIEFBOGEN.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "BRIEFBOGEN"
        MyBase.iBS_SetStatusText("Pfadname des Briefbogens für die Angebots- und/oder Rechnungsschreibung.")
        Me.Refresh()
        BRIEFBOGEN.Appearance.ForeColor = FARBE_AKT_V
        BRIEFBOGEN.Appearance.BackColor = FARBE_AKT_H
    End Sub

    Private Sub BRIEFBOGEN_KeyDown(sender As Object, e As KeyEventArgs) Handles BRIEFBOGEN.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KATALOG.Focus()
            Case Keys.Down
                GEZAHLT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                GEZAHLT.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub BRIEFBOGEN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BRIEFBOGEN.Leave
        BRIEFBOGEN.Appearance.ForeColor = FARBE_ANZ_V
        BRIEFBOGEN.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        ' Applied after the reset, so the WIF colour replaces the normal background while its
        ' option is checked.
        If tsm_WIF_BBO.Checked = True Then BRIEFBOGEN.Appearance.BackColor = BAR_Global.WIFFarbe
    End Sub

    Private Sub BRIEFBOGEN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BRIEFBOGEN.TextChanged
        ' Shows how many of 255 characters are left. For example, a 40-character path gives "noch
        ' 215 Zeichen" and "[40 Zeichen bisher]".
        MyBase.iBS_SetStatusText("Es können noch " & 255 - (BRIEFBOGEN.TextLength) & " Zeichen eingegeben werden [" & BRIEFBOGEN.TextLength & " Zeichen bisher].")
    End Sub


    Private Sub GEZAHLT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GEZAHLT.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "GEZAHLT"
        GEZAHLT.ForeColor = FARBE_AKT_V
        GEZAHLT.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Erhaltene Zahlung (Eingabe = '1'-->Erhaltene Zahlung = Rechnungssumme!).")
        Me.Refresh()
    End Sub

    Private Sub GEZAHLT_KeyDown(sender As Object, e As KeyEventArgs) Handles GEZAHLT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BRIEFBOGEN.Focus()
            Case Keys.Down
                ' An empty amount skips the payment date and goes straight to `BABZUG`; Down and
                ' Enter behave the same way.
                If GEZAHLT.Value = "" Then
                    BABZUG.Focus()
                Else
                    GEZAHLT_AM.Focus()
                End If
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                If GEZAHLT.Value = "" Then
                    BABZUG.Focus()
                Else
                    GEZAHLT_AM.Focus()
                End If
            Case Keys.End
        End Select
    End Sub

    Private Sub GEZAHLT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GEZAHLT.Leave

        ' Entering exactly 1 replaces the amount with `RSUM` of the active row in `RKANZ`, the
        ' invoice total.
        If iBSDec(GEZAHLT.Value) = 1 Then GEZAHLT.Value = iBSDec(RKANZ.ActiveRow.Cells("RSUM").Value)
        ' Formats the amount with digit grouping and at least "0.00". For example, 1234.5 becomes
        ' "1.234,50" under a German culture.
        GEZAHLT.Value = iBSDec(GEZAHLT.Value).ToString("###,###,##0.00")
        ' The zero check compares against "0,00", so it matches only when the current culture uses
        ' a comma as decimal separator. A zero amount clears both the amount and the payment date.
        If GEZAHLT.Value = "0,00" Then
            GEZAHLT.Value = ""
            GEZAHLT_AM.Value = ""
        End If
        GEZAHLT.ForeColor = FARBE_ANZ_V
        GEZAHLT.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub GEZAHLT_AM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GEZAHLT_AM.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "GEZAHLT_AM"
        GEZAHLT_AM.Appearance.ForeColor = FARBE_AKT_V
        GEZAHLT_AM.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Eingangsdatum der Zahlung.")
        Me.Refresh()
    End Sub

    Private Sub GEZAHLT_AM_KeyDown(sender As Object, e As KeyEventArgs) Handles GEZAHLT_AM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                GEZAHLT.Focus()
            Case Keys.Down
                BABZUG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            ' Tab, Down and Enter all move on to `BABZUG`, while Up returns to the amount field.
            Case Keys.Tab
                BABZUG.Focus()
            Case Keys.Enter
                BABZUG.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

End Class
