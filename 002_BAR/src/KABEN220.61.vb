' Reacts to edits in the EKEIN grid. The first edit puts the form into a pending state by
' relabelling F7 and disabling OZANZ and the other function keys. Toggling the MAR column fills or
' resets the row's KOF cell, using KASGER figures read over the ODBC connection cnnPGMKAIBS, and
' then calls L_RECHNEN. Typing in the SNR column instead runs an incremental search that activates
' and selects a row in MAANZ, GEANZ or LOANZ. The flag pair for that grid decides whether the
' search is flat, delegated to a helper, or hierarchical.
Imports iBSWindowsControls2.iBSExceptionHandling
Imports iBS.WinControls
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL

Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on every cell change, so the work below repeats for each keystroke or toggle. The key
    ''' of the active cell's column picks the branch.
    ''' </summary>
    Private Sub EKEIN_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles EKEIN.CellChange

        ' The F7 caption doubles as the edit-state marker. Once it reads "F7: Abbruch" the buttons
        ' are already disabled, so this block runs only on the first change after the caption held
        ' something else.
        If F7.Text = "F7: Abbruch" Then
        Else
            F7.Text = "F7: Abbruch"
            OZANZ.Enabled = False
            F1.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F10.Enabled = False
            F11.Enabled = False
            F12.Enabled = False
        End If

        If Me.EKEIN.ActiveCell.Column.Key = "MAR" Then
            ' CBool converts the text of the checkbox cell. A checked box first clears KOF, so a
            ' failed or unmatched lookup leaves it empty rather than holding an earlier value.
            If CBool(EKEIN.ActiveCell.Text) = True Then
                EKEIN.ActiveRow.Cells("KOF").Value = ""

                ' Only rows whose ART is "M" and whose SNR is filled trigger the lookup. VB's And
                ' evaluates both sides. The lookup key taken from the row is the KAT cell.
                If iBSStr(EKEIN.ActiveRow.Cells("ART").Value).Trim = "M" And iBSStr(EKEIN.ActiveRow.Cells("SNR").Value).Trim <> "" Then
                    ' Any exception from building or running the query is swallowed, leaving KOF
                    ' as cleared above.
                    Using cmdKASGER As New Odbc.OdbcCommand
                        Try
                            cmdKASGER.Connection = cnnPGMKAIBS
                            ' ODBC parameters are positional, so the Add order FIRMA, KATALOG,
                            ' NUMMER must match the three ? markers.
                            cmdKASGER.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                            cmdKASGER.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                            cmdKASGER.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ge
                            cmdKASGER.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(EKEIN.ActiveRow.Cells("KAT").Value).Trim
                            cmdKASGER.CommandType = CommandType.Text
                            ' daKASGER and dtKASGER are not declared here. The table is replaced
                            ' with a fresh one, so afterwards it holds only this lookup's rows for
                            ' the rest of the class.
                            daKASGER.SelectCommand = cmdKASGER
                            dtKASGER = New DataTable
                            dtKASGER.Clear()
                            daKASGER.Fill(dtKASGER)
                            If dtKASGER.Rows.Count > 0 Then
                                ' Only the first returned row is used, and KOF is set only when
                                ' all three factors are positive. For example, LSTG 2.5, VERBRAUCH
                                ' 1.2 and SCHMIFA 0.33335 give 1.00005, which rounds away from
                                ' zero to 1.0001 and is stored as the string "1.0001".
                                If iBSDec(dtKASGER.Rows(0).Item("LSTG")) > 0 And iBSDec(dtKASGER.Rows(0).Item("VERBRAUCH")) > 0 And iBSDec(dtKASGER.Rows(0).Item("SCHMIFA")) > 0 Then
                                    EKEIN.ActiveRow.Cells("KOF").Value = Math.Round((iBSDec(dtKASGER.Rows(0).Item("LSTG")) * iBSDec(dtKASGER.Rows(0).Item("VERBRAUCH")) * iBSDec(dtKASGER.Rows(0).Item("SCHMIFA"))), 4, MidpointRounding.AwayFromZero).ToString("####0.0000")
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End Using
                End If
            Else
                ' An unchecked box stores the number 0, while the checked path stores a formatted
                ' string or an empty string.
                EKEIN.ActiveRow.Cells("KOF").Value = 0
            End If
            ' Called for both checked and unchecked states, after KOF has its final value, so the
            ' recalculation sees it.
            L_RECHNEN()

        ElseIf Me.EKEIN.ActiveCell.Column.Key = "SNR" Then
            Dim _string As String
            Dim int As Integer

            _string = iBSStr(EKEIN.ActiveCell.Text).Trim
            ' Empty search text ends the handler without touching any grid.
            If _string = "" Then Exit Sub

            ' This length is the prefix length for the Substring comparisons in the hierarchical
            ' searches.
            int = _string.Length

            ' Only one grid is searched: CB_MA takes precedence over CB_GE, which takes precedence
            ' over CB_LO. With none checked, nothing happens.
            If CB_MA.Checked = True Then
                ' Without structure, rows are scanned in order. Each row before the first one
                ' whose OZ is not below the typed text is deactivated and deselected, and that row
                ' becomes active and selected before the handler ends. If no row qualifies,
                ' control falls through to the block below.
                If matre = False And magru = False Then
                    'ohne Struktur
                    For Each row As UltraGridRow In MAANZ.Rows
                        If row.Cells("OZ").Value >= _string Then
                            row.Activated = True
                            row.Selected = True
                            ' This runs only for a single typed character and a positive
                            ' tstb_ZEILE. The loop runs N + 1 times (0 to N), and then the row N +
                            ' 1 above the active one, or else the first row, is activated. For example, N = 3 steps back 4
                            ' cells and goes 4 rows up.
                            If iBSInt(tstb_ZEILE.Text) > 0 And _string.Length = 1 Then
                                For i As Integer = 0 To iBSInt(tstb_ZEILE.Text)
                                    MAANZ.PerformAction(UltraGridAction.PrevCell, True, True)
                                Next
                                MAANZ.Rows(Math.Max(0, MAANZ.ActiveRow.Index - iBSInt(tstb_ZEILE.Text) - 1)).Activated = True
                            End If
                            Exit Sub
                        Else
                            row.Activated = False
                            row.Selected = False
                        End If

                    Next
                End If
                ' With matre set, L_MA_GRID is called for each top-level row until it returns
                ' True, and what counts as a hit is decided there.
                If matre = True Then
                    'Suchtreffer muss am Anfang stehen
                    For Each row As UltraGridRow In MAANZ.Rows
                        If L_MA_GRID(row, _string) = True Then Exit For
                    Next
                Else

                    ' Only top-level rows that have children are examined. With magru set, the TNR
                    ' of each child row is prefix-matched; otherwise the parent's own OZ is.
                    ' Example: typed "12" (int 2) matches "1234". A value "1" is shorter than two
                    ' characters, so Substring throws, the inner Catch swallows it, and that row
                    ' keeps its state.
                    Try
                        For Each row As UltraGridRow In MAANZ.Rows
                            If row.HasChild Then
                                If magru = True Then
                                    For Each BAND As UltraGridChildBand In row.ChildBands
                                        For Each CHILDROW As UltraGridRow In BAND.Rows
                                            'erste ebene
                                            Try
                                                ' The first matching child row in any band ends the
                                                ' handler. Non-matching child rows visited before it
                                                ' are deactivated and deselected.
                                                If iBSStr(CHILDROW.Cells("TNR").Value).Trim.Substring(0, int) = _string Then
                                                    CHILDROW.Activated = True
                                                    CHILDROW.Selected = True
                                                    Exit Sub
                                                Else
                                                    CHILDROW.Activated = False
                                                    CHILDROW.Selected = False
                                                End If
                                            Catch ex As Exception

                                            End Try
                                        Next
                                    Next
                                Else
                                    Try
                                        If iBSStr(row.Cells("OZ").Value).Trim.Substring(0, int) = _string Then
                                            row.Activated = True
                                            row.Selected = True

                                            Exit Sub
                                        Else
                                            row.Activated = False
                                            row.Selected = False
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                End If
            ElseIf CB_GE.Checked = True Then
                ' Same flat scan as the MAANZ branch, applied to GEANZ with the getre and gegru
                ' flags.
                If getre = False And gegru = False Then
                    'ohne Struktur
                    For Each row As UltraGridRow In GEANZ.Rows
                        If row.Cells("OZ").Value >= _string Then
                            row.Activated = True
                            row.Selected = True
                            ' Same tstb_ZEILE step-back as in the MAANZ branch.
                            If iBSInt(tstb_ZEILE.Text) > 0 And _string.Length = 1 Then
                                For i As Integer = 0 To iBSInt(tstb_ZEILE.Text)
                                    GEANZ.PerformAction(UltraGridAction.PrevCell, True, True)
                                Next
                                GEANZ.Rows(Math.Max(0, GEANZ.ActiveRow.Index - iBSInt(tstb_ZEILE.Text) - 1)).Activated = True
                            End If
                            Exit Sub
                        Else
                            row.Activated = False
                            row.Selected = False
                        End If

                    Next
                End If
                ' With getre set, L_GE_GRID is called per top-level row until it returns True.
                If getre = True Then
                    'Suchtreffer muss am Anfang stehen
                    For Each row As UltraGridRow In GEANZ.Rows
                        If L_GE_GRID(row, _string) = True Then Exit For
                    Next
                Else

                    ' Mirrors the MAANZ hierarchical search. gegru selects TNR matching in child
                    ' rows, otherwise the parent's OZ is matched, and rows without children are
                    ' skipped.
                    Try
                        For Each row As UltraGridRow In GEANZ.Rows
                            If row.HasChild Then
                                If gegru = True Then
                                    For Each BAND As UltraGridChildBand In row.ChildBands
                                        For Each CHILDROW As UltraGridRow In BAND.Rows
                                            'erste ebene
                                            Try
                                                If iBSStr(CHILDROW.Cells("TNR").Value).Trim.Substring(0, int) = _string Then
                                                    CHILDROW.Activated = True
                                                    CHILDROW.Selected = True
                                                    Exit Sub
                                                Else
                                                    CHILDROW.Activated = False
                                                    CHILDROW.Selected = False
                                                End If
                                            Catch ex As Exception

                                            End Try
                                        Next
                                    Next
                                Else
                                    Try
                                        If iBSStr(row.Cells("OZ").Value).Trim.Substring(0, int) = _string Then
                                            row.Activated = True
                                            row.Selected = True

                                            Exit Sub
                                        Else
                                            row.Activated = False
                                            row.Selected = False
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                End If
            ElseIf CB_LO.Checked = True Then
                ' Flat scan of LOANZ, taken only when lotre and logru are both false.
                If lotre = False And logru = False Then
                    'ohne Struktur
                    For Each row As UltraGridRow In LOANZ.Rows
                        If row.Cells("OZ").Value >= _string Then
                            row.Activated = True
                            row.Selected = True
                            If iBSInt(tstb_ZEILE.Text) > 0 And _string.Length = 1 Then
                                For i As Integer = 0 To iBSInt(tstb_ZEILE.Text)
                                    LOANZ.PerformAction(UltraGridAction.PrevCell, True, True)
                                Next
                                LOANZ.Rows(Math.Max(0, LOANZ.ActiveRow.Index - iBSInt(tstb_ZEILE.Text) - 1)).Activated = True
                            End If
                            Exit Sub
                        Else
                            row.Activated = False
                            row.Selected = False
                        End If

                    Next
                End If

                ' Unlike the other two grids, this search runs whenever the flat scan did not
                ' exit, whatever lotre and logru are. Rows with children are searched through the
                ' TNR of all their child rows. Rows without children are prefix-matched on their
                ' own OZ.
                Try
                    For Each row As UltraGridRow In LOANZ.Rows
                        If row.HasChild Then
                            For Each BAND As UltraGridChildBand In row.ChildBands
                                For Each CHILDROW As UltraGridRow In BAND.Rows
                                    'erste ebene
                                    Try
                                        If iBSStr(CHILDROW.Cells("TNR").Value).Trim.Substring(0, int) = _string Then
                                            CHILDROW.Activated = True
                                            CHILDROW.Selected = True
                                            Exit Sub
                                        Else
                                            CHILDROW.Activated = False
                                            CHILDROW.Selected = False
                                        End If
                                    Catch ex As Exception

                                    End Try
                                Next
                            Next
                        Else
                            Try
                                If iBSStr(row.Cells("OZ").Value).Trim.Substring(0, int) = _string Then
                                    row.Activated = True
                                    row.Selected = True

                                    Exit Sub
                                Else
                                    row.Activated = False
                                    row.Selected = False
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Next
                Catch ex As Exception

                End Try
            End If

        Else
            ' Edits in any other column only trigger the button changes at the top.
            Exit Sub
        End If

    End Sub


End Class
