' Drives a search-as-you-type: text typed into the SNR column of the TLEIN grid moves the
' highlight in one result grid, chosen by the first checked option (CB_TL → TLANZ, CB_MA → MAANZ,
' CB_GE → GEANZ, CB_LO → LOANZ). Each grid has a pair of flags (tltre/tlgru, matre/magru,
' getre/gegru, lotre/logru), set outside this handler, that choose the search. When both flags are
' False, a flat scan over OZ is used. Otherwise a prefix search walks parent and child rows. For
' MAANZ with matre set, the per-row test is handed to L_MA_GRID. In each mode the first matching
' row is made active and selected, and the search ends there.
Imports VS.TOOLS.TOOLS

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "TLEIN_CellChange"

    ''' <summary>
    ''' Runs on every edit of any TLEIN cell, so the search is redone after each keystroke rather
    ''' than once the cell is committed.
    ''' </summary>
    Private Sub TLEIN_CellChange(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles TLEIN.CellChange

        ' Only the SNR column starts a search; edits in any other column fall through the Select
        ' Case and change nothing.
        Select Case TLEIN.ActiveCell.Column.Key
            Case "SNR"
                ' The typed text is trimmed, so a value of only spaces counts as empty.
                Dim txt As String = GL.iBSStr(TLEIN.ActiveCell.Text).Trim

                ' An empty search text leaves the current row and selection of every result grid
                ' unchanged.
                If txt = "" Then
                    Exit Sub
                End If


                ' The ElseIf chain gives the options a fixed priority (TL, then MA, GE, LO), so
                ' only one grid is ever searched. If none is checked, the tree search below finds
                ' no checked option either, and nothing happens.
                If Me.CB_TL.Checked = True Then
                    ' Flat search only when neither flag is set; if either is True, this block is
                    ' skipped and control reaches the prefix search further down.
                    If tltre = False And tlgru = False Then

                        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In TLANZ.Rows

                            ' The rows are assumed to be in ascending OZ order. The first row
                            ' whose OZ is not below the typed text wins, which gives the nearest
                            ' entry even without an exact match. Example: OZ values "10","11","13"
                            ' and text "12" select "13". Rows passed before the hit are
                            ' deactivated and deselected; rows after it are left as they were.
                            If row.Cells("OZ").Value >= txt Then
                                row.Activated = True
                                row.Selected = True
                                Exit For
                            Else
                                row.Activated = False
                                row.Selected = False
                            End If
                        Next
                        ' Return even when no row qualified; in that case every row has just been
                        ' deactivated and deselected, and the prefix search is not tried.
                        Exit Sub
                    End If

                ElseIf Me.CB_MA.Checked = True Then

                    ' For MAANZ the test is inverted compared with the other grids: a set flag
                    ' leads to special handling, and the flat OZ scan is in the Else branch.
                    If matre = True Or magru = True Then
                        'Zertifikatstaugliche Gutachter und Gruppengutachter keine Nummerierung vorhanden und Textlänge ist unterschiedlich(Nummer+Name)
                        If matre = True Then
                            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.MAANZ.Rows
                                ' L_MA_GRID decides per row whether it is the match; the first
                                ' True stops the scan. When only magru is True, this block is
                                ' skipped and MAANZ goes on to the prefix search below.
                                If L_MA_GRID(row, txt) = True Then Exit For
                            Next
                            Exit Sub
                        End If
                    Else


                        ' Same ascending OZ scan as for TLANZ, used when neither matre nor magru
                        ' is set.
                        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In MAANZ.Rows

                            If row.Cells("OZ").Value >= txt Then
                                row.Activated = True
                                row.Selected = True
                                Exit For
                            Else
                                row.Activated = False
                                row.Selected = False
                            End If
                        Next
                        Exit Sub
                    End If
                ElseIf Me.CB_GE.Checked = True Then

                    ' GEANZ uses the flat OZ scan only when both getre and gegru are False;
                    ' otherwise it goes to the prefix search.
                    If getre = False And gegru = False Then

                        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In GEANZ.Rows

                            If row.Cells("OZ").Value >= txt Then
                                row.Activated = True
                                row.Selected = True
                                Exit For
                            Else
                                row.Activated = False
                                row.Selected = False
                            End If
                        Next
                        Exit Sub
                    End If

                ElseIf Me.CB_LO.Checked = True Then

                    ' LOANZ follows the same rule with lotre and logru.
                    If lotre = False And logru = False Then

                        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In LOANZ.Rows

                            If row.Cells("OZ").Value >= txt Then
                                row.Activated = True
                                row.Selected = True
                                Exit For
                            Else
                                row.Activated = False
                                row.Selected = False
                            End If
                        Next
                        Exit Sub
                    End If

                End If


                'TreeSeek

                Dim l As Integer = txt.Length

                ' Prefix search, reached only when the flat search was skipped for the checked
                ' grid. It compares the first txt.Length characters of a trimmed cell with the
                ' typed text, so "12" matches a TNR of "1234 X". Rows with child bands are not
                ' compared themselves: only their child rows are compared, on TNR. Rows without
                ' children are compared on OZ.
                If Me.CB_TL.Checked = True Then
                    ' The outer Try ends the search quietly if walking the grid fails; nothing is
                    ' reported.
                    Try
                        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In TLANZ.Rows
                            ' A parent that has children is never itself a candidate. Its child
                            ' bands are searched in order, and the first child hit ends the whole
                            ' handler.
                            If row.HasChild = True Then
                                For Each band As Infragistics.Win.UltraWinGrid.UltraGridChildBand In row.ChildBands
                                    For Each R As Infragistics.Win.UltraWinGrid.UltraGridRow In band.Rows
                                        Try
                                            ' Substring throws when the trimmed TNR is shorter
                                            ' than the typed text (a TNR of "1" with text "12").
                                            ' The empty Catch then skips that row, without
                                            ' deactivating or deselecting it.
                                            If GL.iBSStr(R.Cells("TNR").Value).Trim.Substring(0, l) = txt Then
                                                R.Activated = True
                                                R.Selected = True
                                                Exit Sub
                                            Else
                                                R.Activated = False
                                                R.Selected = False
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    Next

                                Next
                            Else
                                Try
                                    ' Same prefix test on OZ for a row without children. A row
                                    ' with a value too short for the prefix is also passed over
                                    ' without changing its state.
                                    If GL.iBSStr(row.Cells("OZ").Value).Trim.Substring(0, l) = txt Then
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
                ElseIf Me.CB_MA.Checked = True Then
                    ' MAANZ reaches this walk only when magru is True and matre is False, because
                    ' a set matre has already returned. The walk follows the same rules as the
                    ' TLANZ one: child rows are matched on TNR and rows without children on OZ.
                    Try
                        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In MAANZ.Rows
                            If row.HasChild = True Then
                                For Each band As Infragistics.Win.UltraWinGrid.UltraGridChildBand In row.ChildBands
                                    For Each R As Infragistics.Win.UltraWinGrid.UltraGridRow In band.Rows
                                        Try
                                            If GL.iBSStr(R.Cells("TNR").Value).Trim.Substring(0, l) = txt Then
                                                R.Activated = True
                                                R.Selected = True
                                                Exit Sub
                                            Else
                                                R.Activated = False
                                                R.Selected = False
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    Next

                                Next
                            Else
                                Try
                                    If GL.iBSStr(row.Cells("OZ").Value).Trim.Substring(0, l) = txt Then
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

                ElseIf Me.CB_GE.Checked = True Then

                    ' Same walk on GEANZ, reached when getre or gegru is True.
                    Try
                        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In GEANZ.Rows
                            If row.HasChild = True Then
                                For Each band As Infragistics.Win.UltraWinGrid.UltraGridChildBand In row.ChildBands
                                    For Each R As Infragistics.Win.UltraWinGrid.UltraGridRow In band.Rows
                                        Try
                                            If GL.iBSStr(R.Cells("TNR").Value).Trim.Substring(0, l) = txt Then
                                                R.Activated = True
                                                R.Selected = True
                                                Exit Sub
                                            Else
                                                R.Activated = False
                                                R.Selected = False
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    Next

                                Next
                            Else
                                Try
                                    If GL.iBSStr(row.Cells("OZ").Value).Trim.Substring(0, l) = txt Then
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

                ElseIf Me.CB_LO.Checked = True Then
                    ' Same walk on LOANZ, reached when lotre or logru is True. If no row matches,
                    ' the last rows checked are left deactivated and nothing is selected.
                    Try
                        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In LOANZ.Rows
                            If row.HasChild = True Then
                                For Each band As Infragistics.Win.UltraWinGrid.UltraGridChildBand In row.ChildBands
                                    For Each R As Infragistics.Win.UltraWinGrid.UltraGridRow In band.Rows
                                        Try
                                            If GL.iBSStr(R.Cells("TNR").Value).Trim.Substring(0, l) = txt Then
                                                R.Activated = True
                                                R.Selected = True
                                                Exit Sub
                                            Else
                                                R.Activated = False
                                                R.Selected = False
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    Next

                                Next
                            Else
                                Try
                                    If GL.iBSStr(row.Cells("OZ").Value).Trim.Substring(0, l) = txt Then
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


        End Select
    End Sub


#End Region


    'Erkennungsparameter TreeView zertifikatstauglich oder Gruppentauglich

End Class
