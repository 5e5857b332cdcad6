' Drives the entry fields for the invoice kind (DD_ART), its printed text (ART_TEXT), AZNR, the
' VAT key (USTNR) and ZB. Each Enter handler does nothing above level 2 of ebene, moves level 1 to
' 2 through L_SCHALTEN, records the field in AKT_FELD and paints it with the active colours, and
' each Leave handler restores the display colours. The printed text is kept per kind in the ART_
' variables: it is loaded when the kind changes and written back when ART_TEXT is left, where any
' difference from the _Rett copies calls L_SETZE_VA. USTNR and ZB show their lookup grid in the
' right splitter pane and filter it through SUCHEN as the user types.
Imports iBSWindowsControls2
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL.GLModule
Imports GL.UFModule
Imports GL.iBSVariable.GLDLLVar

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Ergänzt um "ART_N_Rett" usw...
    '05.02.2021 Prüfen ob Änderungen am Ende gemacht wurden

    Private Sub DD_ART_ValueChanged(sender As Object, e As EventArgs) Handles DD_ART.ValueChanged
        ' Loads the stored text for the chosen kind into ART_TEXT. A value other than N, A, T, S,
        ' G, K, B, L or X leaves the text as it was. Kind "A" is the only branch that enables
        ' AZNR, and nothing in this handler disables it again.
        If DD_ART.Value = "N" Then
            ART_TEXT.Value = ART_N
        Else
            If DD_ART.Value = "A" Then
                ART_TEXT.Value = ART_A
                AZNR.Enabled = True
            Else
                If DD_ART.Value = "T" Then
                    ART_TEXT.Value = ART_T
                Else
                    If DD_ART.Value = "S" Then
                        ART_TEXT.Value = ART_S
                    Else
                        If DD_ART.Value = "G" Then
                            ART_TEXT.Value = ART_G
                        Else
                            If DD_ART.Value = "K" Then
                                ART_TEXT.Value = ART_K
                            Else
                                If DD_ART.Value = "B" Then
                                    ART_TEXT.Value = ART_B
                                Else
                                    If DD_ART.Value = "L" Then
                                        ART_TEXT.Value = ART_L
                                    Else
                                        If DD_ART.Value = "X" Then
                                            ART_TEXT.Value = ART_X
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' The customer code is upper-cased before the search, so the match ignores case. For a
        ' matching code, L_HOLE_FS runs on every change of the kind, whatever the new value is.
        If GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 Then
            L_HOLE_FS()
        End If
        ' Kind "R" has no text branch above but gets AZNR "1" when the field reads as 0. For
        ' example, a blank AZNR becomes "1", while "3" stays "3". Both conditions are evaluated
        ' because And does not short-circuit.
        If DD_ART.Value = "R" And iBSInt(AZNR.Value) = 0 Then AZNR.Value = "1"
    End Sub

    ''' <summary>
    ''' Above level 2 nothing changes: no colour, no status text and no AKT_FELD. At level 1 the
    ''' form is lifted to level 2 and L_SCHALTEN runs, so later entries at level 2 skip that call.
    ''' </summary>
    Private Sub DD_ART_Enter(sender As Object, e As EventArgs) Handles DD_ART.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If

        AKT_FELD = "DD_ART"
        DD_ART.Appearance.ForeColor = FARBE_AKT_V
        DD_ART.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Art der Rechnung")
        Refresh()
        ' L_GRID_EA is called only after AKT_FELD and the colours are set, so it sees the current
        ' field.
        Call L_GRID_EA()
    End Sub

    Private Sub DD_ART_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_ART.KeyDown
        ' Only Enter and code 127 act here. The other listed keys leave e.Handled untouched, so
        ' the control still processes them as usual. Enter moves to ART_TEXT, and 127 clicks F7.
        Select Case e.KeyValue
            Case 38     '     "Pfeil-Hoch"
            Case 40     '     "Pfeil-Runter"
            Case 39     '     "Pfeil-Rechts"
            Case 37     '     "Pfeil-Links"
            Case 34     '     "Bild-abwärts"
            Case 36     '     "Pfeil-Home"
            Case 13     '     "Cursor-Enter"
                ART_TEXT.Focus()
            Case 127    '     "Entf-Taste"
                F7.PerformClick()
            Case 35     '     "Pfeil-End"
        End Select
    End Sub
    Private Sub DD_ART_Leave(sender As Object, e As EventArgs) Handles DD_ART.Leave
        If ebene > 2 Then Exit Sub
        DD_ART.Appearance.ForeColor = FARBE_ANZ_V
        DD_ART.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        ' The order matters. The display background is set first and then replaced by WIFFarbe
        ' while the tsm_WIF_ART menu item is checked, so the WIF colour wins on leaving.
        If tsm_WIF_ART.Checked = True Then
            DD_ART.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub ART_TEXT_Enter(sender As Object, e As EventArgs) Handles ART_TEXT.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If

        AKT_FELD = "ART_TEXT"
        ART_TEXT.Appearance.ForeColor = FARBE_AKT_V
        ART_TEXT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Text, der auf der Rechnung/Angebot/Wartesaalrechnung gedruckt wird")
        Refresh()
        Call L_GRID_EA()
    End Sub

    Private Sub ART_TEXT_KeyDown(sender As Object, e As KeyEventArgs) Handles ART_TEXT.KeyDown
        ' Up returns to DD_ART. Down and Enter both go to AZNR only for kind "A" and otherwise
        ' jump to USTNR, in line with AZNR being enabled only for that kind.
        Select Case e.KeyValue
            Case 38     '     "Pfeil-Hoch"
                DD_ART.Focus()
            Case 40     '     "Pfeil-Runter"
                If DD_ART.Value = "A" Then
                    AZNR.Focus()
                Else
                    USTNR.Focus()
                End If

            Case 39     '     "Pfeil-Rechts"
            Case 37     '     "Pfeil-Links"
            Case 34     '     "Bild-abwärts"
            Case 36     '     "Pfeil-Home"
            Case 13     '     "Cursor-Enter"
                If DD_ART.Value = "A" Then
                    AZNR.Focus()
                Else
                    USTNR.Focus()
                End If

            Case 127    '     "Entf-Taste"
                F7.PerformClick()
            Case 35     '     "Pfeil-End"
        End Select
    End Sub
    Private Sub ART_TEXT_Leave(sender As Object, e As EventArgs) Handles ART_TEXT.Leave
        If ebene > 2 Then Exit Sub
        ART_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        ART_TEXT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        ' For kind "A", AZNR is enabled again on leaving, independent of the text check below.
        If DD_ART.Value = "A" Then AZNR.Enabled = True
        'Eine Überprüfung, ob eine Änderung gemacht wurde, ist hier nicht mehr notwendig
        If ART_TEXT.Value = "" Then
        Else
            ' This branch is reached only with non-empty text, so clearing ART_TEXT never
            ' overwrites a stored value. The text goes into the variable of the current kind; for
            ' example, kind "T" with text X sets ART_T to X.
            If DD_ART.Value = "N" Then
                ART_N = ART_TEXT.Value
            Else
                If DD_ART.Value = "A" Then
                    ART_A = ART_TEXT.Value
                Else
                    If DD_ART.Value = "T" Then
                        ART_T = ART_TEXT.Value
                    Else
                        If DD_ART.Value = "S" Then
                            ART_S = ART_TEXT.Value
                        Else
                            If DD_ART.Value = "G" Then
                                ART_G = ART_TEXT.Value
                            Else
                                If DD_ART.Value = "K" Then
                                    ART_K = ART_TEXT.Value
                                Else
                                    If DD_ART.Value = "B" Then
                                        ART_B = ART_TEXT.Value
                                    Else
                                        If DD_ART.Value = "L" Then
                                            ART_L = ART_TEXT.Value
                                        Else
                                            If DD_ART.Value = "X" Then
                                                ART_X = ART_TEXT.Value
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Independent of the kind, DD_TYP "A" also copies the text into ART_O and "W" into
            ' ART_W. One edit can therefore update two variables.
            If DD_TYP.Value = "A" Then
                ART_O = ART_TEXT.Value
            End If

            If DD_TYP.Value = "W" Then
                ART_W = ART_TEXT.Value
            End If
        End If
        '04.02.2021---
        'Wie bei der Window Version: Hier sollte festgestellt werden, ob eine Änderung
        'stattgefunden hat, und nicht, ob ein Wert erfasst wurde...

        If ART_N <> ART_N_Rett Or ART_A <> ART_A_Rett Or ART_T <> ART_T_Rett Or ART_S <> ART_S_Rett Or ART_G <> ART_G_Rett Or ART_O <> ART_O_Rett Or ART_X <> ART_X_Rett Or ART_K <> ART_K_Rett Or ART_B <> ART_B_Rett Or ART_L <> ART_L_Rett Or ART_W <> ART_W_Rett Then
            ' L_SETZE_VA runs when any of the eleven text variables differs from its _Rett copy,
            ' not only the one just edited. It therefore also runs on a leave with empty text if
            ' an earlier edit already caused a difference.
            Call L_SETZE_VA()
        End If
    End Sub

    Private Sub AZNR_Enter(sender As Object, e As EventArgs) Handles AZNR.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If

        AKT_FELD = "AZNR"
        AZNR.ForeColor = FARBE_AKT_V
        AZNR.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nummer der Abschlagsrechnung")
        Refresh()
        Call L_GRID_EA()
    End Sub

    ''' <summary>
    ''' Up and Down both return to ART_TEXT, and Enter moves on to USTNR.
    ''' </summary>
    Private Sub AZNR_KeyDown(sender As Object, e As KeyEventArgs) Handles AZNR.KeyDown
        Select Case e.KeyValue
            Case 38     '     "Pfeil-Hoch"
                ART_TEXT.Focus()
            Case 40     '     "Pfeil-Runter"
                ART_TEXT.Focus()
            Case 39     '     "Pfeil-Rechts"
            Case 37     '     "Pfeil-Links"
            Case 34     '     "Bild-abwärts"
            Case 36     '     "Pfeil-Home"
            Case 13     '     "Cursor-Enter"
                USTNR.Focus()
            Case 127    '     "Entf-Taste"
                F7.PerformClick()
            Case 35     '     "Pfeil-End"
        End Select
    End Sub
    Private Sub AZNR_Leave(sender As Object, e As EventArgs) Handles AZNR.Leave
        If ebene > 2 Then Exit Sub
        AZNR.ForeColor = FARBE_ANZ_V
        AZNR.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The button is ignored while StartMerker is set. Otherwise it sets B_US_MERKER, hides every
    ''' other lookup grid and shows MWANZ; FIANZ is hidden through Visible rather than Hide().
    ''' </summary>
    Private Sub B_USTNR_Click(sender As Object, e As EventArgs) Handles B_USTNR.Click
        If StartMerker = True Then
            Exit Sub
        End If

        B_US_MERKER = True              ' Für die Suchenfunktion

        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If

        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        ZBANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()
        MWANZ.Show()
        ' The grid fills the pane to the right of the splitter. For example, SPLITTER_OVT 1000
        ' wide with SplitterDistance 600 gives MWANZ a width of 400. The width is applied again
        ' after SUCHEN has run.
        MWANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        MWANZ.Focus()
        Call SUCHEN(dvGLSL_UST, "", False)
        MWANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance

    End Sub

    Private Sub USTNR_TextChanged(sender As Object, e As EventArgs) Handles USTNR.TextChanged
        Dim S As String
        Dim Ganz As Boolean
        'Sonst fehlerhafte DB-Werte übertragen weil dauernde Änderungen durchs abs.lesen...
        If StartMerker = True Then
            Exit Sub
        End If
        ' The text is trimmed first. Empty text reloads the full list with "" and False. A leading
        ' "#" is stripped and True is passed, and "#" alone returns without searching, so the
        ' current list stays. For example, "#19" calls SUCHEN(dvGLSL_UST, "19", True), while "19"
        ' calls it with False.
        S = iBSStr(USTNR.Value).Trim
        Ganz = True                 ' Auf oder Ganz....

        If S = "" Then
            Call SUCHEN(dvGLSL_UST, "", False)
            Exit Sub
        End If

        If S.Substring(0, 1) = "#" Then
            Dim L As Int32

            L = S.Length
            If L = 1 Then
                Exit Sub
            End If
            Ganz = True
            S = S.Substring(1, L - 1)
        Else
            Ganz = False
        End If
        Call SUCHEN(dvGLSL_UST, S, Ganz)
    End Sub

    Private Sub USTNR_Enter(sender As Object, e As EventArgs) Handles USTNR.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If

        ' Entering the field sets the same search marker as the lookup button does.
        B_US_MERKER = True

        AKT_FELD = "USTNR"
        USTNR.Appearance.ForeColor = FARBE_AKT_V
        USTNR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Schlüssel Umsatzsteuer")
        Refresh()
        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        ZBANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()
        MWANZ.Show()
        MWANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        Call SUCHEN(dvGLSL_UST, "", False)
        ' Preselects the grid row whose SL_UST text equals the field text exactly. This happens
        ' only when the key reads as a positive number, and the row is activated but not selected.
        ' Without a match, no row is activated here.
        If iBSInt(USTNR.Value) > 0 Then
            Dim xRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each xRow In MWANZ.Rows
                If xRow.Cells("SL_UST").Value.ToString = USTNR.Value.ToString Then
                    xRow.Activated = True
                    Exit Sub
                End If
            Next xRow
        End If

    End Sub
    Private Sub USTNR_KeyDown(sender As Object, e As KeyEventArgs) Handles USTNR.KeyDown
        Select Case e.KeyValue
            ' Up goes back to AZNR and Down goes on to ZB. Enter, handled below, first checks the
            ' key against the grid.
            Case 38     '     "Pfeil-Hoch"
                AZNR.Focus()
            Case 40     '     "Pfeil-Runter"
                ZB.Focus()
            Case 39     '     "Pfeil-Rechts"
            Case 37     '     "Pfeil-Links"
            Case 34     '     "Bild-abwärts"
            Case 36     '     "Pfeil-Home"
            Case 127    '     "Entf-Taste"
                F7.PerformClick()
            Case 35     '     "Pfeil-End"
            Case 13     '     "Cursor-Enter"
                '---
                If USTNR.Value = "" Then
                Else
                    ' With a non-empty key, the full list is reloaded and scanned. A matching row
                    ' is activated, selected and scrolled into view, and focus stays in USTNR.
                    ' Rows before the match are deactivated and deselected. If no row matches, the
                    ' loop ends and focus moves to ZB.
                    Try
                        Call SUCHEN(dvGLSL_UST, "", False)
                        Dim xRow As Infragistics.Win.UltraWinGrid.UltraGridRow
                        For Each xRow In MWANZ.Rows
                            If iBSStr(xRow.Cells("SL_UST").Value) = iBSStr(USTNR.Value).Trim Then
                                xRow.Activated = True
                                xRow.Selected = True
                                MWANZ.ActiveRowScrollRegion.ScrollRowIntoView(MWANZ.ActiveRow)
                                Exit Sub
                            Else

                                xRow.Activated = False
                                xRow.Selected = False
                            End If
                        Next xRow

                    Catch ex As Exception
                        ' The message box is built only when the reload or the scan throws. T0
                        ' gets the message, B0 gets "OK" and BI gets "!", and every other slot is
                        ' blanked. DollarStatus is reset before ASK, and focus returns to USTNR
                        ' afterwards, so ZB is not reached.
                        BAR_Global.ASKText = ""
                        Call PutItemID(BAR_Global.ASKText, "T0", "Der Steuersatz '" & USTNR.Value & "' ist nicht vorhanden!")
                        Call PutItemID(BAR_Global.ASKText, "T1", "")
                        Call PutItemID(BAR_Global.ASKText, "T2", "")
                        Call PutItemID(BAR_Global.ASKText, "T3", "")
                        Call PutItemID(BAR_Global.ASKText, "T4", "")
                        Call PutItemID(BAR_Global.ASKText, "T5", "")
                        Call PutItemID(BAR_Global.ASKText, "B0", "OK")
                        Call PutItemID(BAR_Global.ASKText, "B1", "")
                        Call PutItemID(BAR_Global.ASKText, "B2", "")
                        Call PutItemID(BAR_Global.ASKText, "B3", "")
                        Call PutItemID(BAR_Global.ASKText, "B4", "")
                        Call PutItemID(BAR_Global.ASKText, "B5", "")
                        Call PutItemID(BAR_Global.ASKText, "BI", "!")
                        DollarStatus = 0
                        Call ASK()
                        USTNR.Focus()
                        Exit Sub
                    End Try
                End If
                '---

                ZB.Focus()
        End Select
    End Sub

    ' 17.10.2017 - Einbau der "weichen" Warnfarbe bei Fehlentries
    Private Sub USTNR_Leave(sender As Object, e As EventArgs) Handles USTNR.Leave
        If ebene > 2 Then Exit Sub
        USTNR.Appearance.ForeColor = FARBE_ANZ_V
        USTNR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        ' The same override order as in DD_ART_Leave applies, here driven by tsm_WIF_UNR.
        If tsm_WIF_UNR.Checked = True Then USTNR.Appearance.BackColor = WIFFarbe
    End Sub

    ''' <summary>
    ''' Works like B_USTNR_Click but for ZBANZ and dvGLZB. Here SUCHEN runs before the grid is
    ''' hidden, shown and sized.
    ''' </summary>
    Private Sub B_ZB_Click(sender As Object, e As EventArgs) Handles B_ZB.Click
        If StartMerker = True Then
            Exit Sub
        End If
        B_ZB_MERKER = True              ' Für die Suchenfunktion

        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If

        Call SUCHEN(dvGLZB, "", False)
        ZBANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        MWANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()
        ZBANZ.Show()
        ZBANZ.Focus()
        ZBANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
    End Sub


    ''' <summary>
    ''' Uses the same "#" parsing as USTNR_TextChanged against dvGLZB; for example, "#7" calls
    ''' SUCHEN(dvGLZB, "7", True). Unlike that handler, it runs regardless of StartMerker.
    ''' </summary>
    Private Sub ZB_TextChanged(sender As Object, e As EventArgs) Handles ZB.TextChanged
        Dim S As String
        Dim Ganz As Boolean

        S = iBSStr(ZB.Value).Trim
        Ganz = True                 ' Auf oder Ganz....

        If S = "" Then
            Call SUCHEN(dvGLZB, "", False)
            Exit Sub
        End If

        If S.Substring(0, 1) = "#" Then
            Dim L As Int32

            L = S.Length
            If L = 1 Then
                Exit Sub
            End If
            Ganz = True
            S = S.Substring(1, L - 1)
        Else
            Ganz = False
        End If
        Call SUCHEN(dvGLZB, S, Ganz)
    End Sub

    Private Sub ZB_Enter(sender As Object, e As EventArgs) Handles ZB.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            Call L_SCHALTEN()
        End If

        B_ZB_MERKER = True

        AKT_FELD = "ZB"
        ZB.Appearance.ForeColor = FARBE_AKT_V
        ZB.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Schlüssel Zahlungsbedingung")
        Refresh()
        RKANZ.Hide()
        FIANZ.Visible = False
        FSANZ.Hide()
        MWANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()
        ZBANZ.Show()
        ZBANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        Call SUCHEN(dvGLZB, "", False)
        ' Preselects the row whose ZB column text equals the field text exactly, only for a
        ' positive key. The row is activated only, not selected.
        If iBSInt(ZB.Value) > 0 Then

            Dim xRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each xRow In ZBANZ.Rows
                If xRow.Cells("ZB").Value.ToString = ZB.Value.ToString Then
                    xRow.Activated = True
                    Exit Sub
                End If

            Next xRow
        End If

    End Sub
End Class
