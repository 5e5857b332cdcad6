' Handles edits in the single-row entry grid TLEIN. The first edit switches the form into an edit
' state: F7's caption is set to "F7: Abbruch" and several function keys and OZANZ are disabled. An
' SNR entry then searches the TLANZ grid and activates and selects the matching row. The flags
' tltre and tlgru choose the search mode: an ordered scan on OZ, a per-row test through L_TL_GRID,
' or a prefix match on TNR in child bands.
Imports System
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel.ComponentResourceManager
Imports System.Drawing.Printing
Imports GL.GLModule
Imports iBSFunktionen.iBSFunktionen
Imports Infragistics.Win.UltraWinEditors

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub TLEIN_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles TLEIN.CellChange

        ' The caption doubles as a flag, so the disabling below runs only when F7 does not already
        ' show this caption.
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


            Try
                ' Moves the mouse pointer to a point computed from both splitter distances and the
                ' project group box height; any failure is ignored.
                Cursor.Position = New Drawing.Point(SPLITTER_VLI.SplitterDistance + SPLITTER_VRE.SplitterDistance + 33, 65 + GB_PROJEKT.Height + 33)
                Cursor.Current = Cursors.Arrow
            Catch ex As Exception

            End Try

        End If

        ' When NR_ in the entry row is 0, L_F10_CLICK runs before any column-specific handling.
        If TLEIN.Rows(0).Cells("NR_").Value = 0 Then L_F10_CLICK()


        ' ActiveCell can be Nothing when a change fires without an active cell; the exception then
        ' ends the handler before the Select Case.
        Try
            If TLEIN.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        Finally

        End Try

        Select Case TLEIN.ActiveCell.Column.Key
            Case "NR_"

            Case "SNR"


                ' An empty or whitespace-only SNR returns early, so the other fields keep their
                ' values.
                If iBSStr(TLEIN.Rows(0).Cells("SNR").Text).Trim = "" Then Exit Sub

                ' Clears the dependent fields so values from the previously entered number do not
                ' remain.
                TLEIN.Rows(0).Cells("BEZ").Value = ""
                TLEIN.Rows(0).Cells("ME_").Value = ""
                TLEIN.Rows(0).Cells("RAF").Value = ""
                TLEIN.Rows(0).Cells("RAF").Value = ""
                TLEIN.Rows(0).Cells("RAL").Value = ""

                TLEIN.Rows(0).Cells("STD").Value = ""
                TLEIN.Rows(0).Cells("EP_").Value = ""

                ' With tsm_STATL checked, the search only continues when CB_TL is also checked.
                If tsm_STATL.Checked Then
                    If CB_TL.Checked = False Then Exit Sub
                End If

                If tltre = False And tlgru = False Then


                    For Each key As Infragistics.Win.UltraWinGrid.UltraGridRow In TLANZ.Rows

                        ' Uses >= rather than equality, so the first row whose OZ sorts at or
                        ' after the input is chosen. For example, input "3" stops at "3.1" or at
                        ' "4". The rows are therefore expected in ascending OZ order.
                        If key.Cells("OZ").Value >= iBSStr(TLEIN.Rows(0).Cells("SNR").Text).Trim Then
                            key.Activated = True
                            key.Selected = True

                            ' For one-character input with a positive tstb_ZEILE value N, the loop
                            ' steps up N+1 times. It then activates the row N+1 above the active
                            ' row, clamped at 0. For example, N=2 makes three AboveRow steps, then
                            ' activates index ActiveRow.Index-3.
                            If iBSInt(tstb_ZEILE.Text) > 0 And iBSStr(TLEIN.Rows(0).Cells("SNR").Text).Trim.Length = 1 Then
                                For i = 0 To iBSInt(tstb_ZEILE.Text)
                                    TLANZ.PerformAction(UltraGridAction.AboveRow, True, True)
                                Next

                                TLANZ.Rows(Math.Max(0, TLANZ.ActiveRow.Index - iBSInt(tstb_ZEILE.Text) - 1)).Activated = True
                            End If

                            Exit Sub

                        Else
                            key.Activated = False
                            key.Selected = False
                        End If

                    Next
                End If


                Dim laenge2 As Integer

                laenge2 = iBSStr(TLEIN.Rows(0).Cells("SNR").Text).Trim.Length

                ' L_TL_GRID tests each row, and the first True ends the search. In this mode the
                ' handler returns even when no row matched.
                If tltre Then
                    For Each MyRow As Infragistics.Win.UltraWinGrid.UltraGridRow In TLANZ.Rows
                        If L_TL_GRID(MyRow, iBSStr(TLEIN.Rows(0).Cells("SNR").Text).Trim) Then
                            Exit Sub
                        End If
                    Next
                    Exit Sub
                End If

                Try
                    For Each key As Infragistics.Win.UltraWinGrid.UltraGridRow In TLANZ.Rows
                        If key.HasChild Then
                            If tlgru Then
                                For Each x As Infragistics.Win.UltraWinGrid.UltraGridChildBand In key.ChildBands
                                    For Each key2 As Infragistics.Win.UltraWinGrid.UltraGridRow In x.Rows
                                        Try
                                            ' Prefix test on the first laenge2 characters of TNR.
                                            ' A TNR shorter than the input makes Substring throw,
                                            ' and the empty Catch skips that row.
                                            If iBSStr(key2.Cells("TNR").Value).Trim.Substring(0, laenge2) = iBSStr(TLEIN.Rows(0).Cells("SNR").Text).Trim Then
                                                key2.Activated = True
                                                key2.Selected = True
                                                Exit Sub
                                            Else
                                                key2.Activated = False
                                                key2.Selected = False
                                            End If

                                        Catch ex As Exception

                                        End Try

                                    Next
                                Next

                            Else
                                Try

                                    ' The same prefix test applied to OZ. Only parent rows with
                                    ' children reach this branch, so rows without children are
                                    ' never compared here.
                                    If iBSStr(key.Cells("OZ").Value).Trim.Substring(0, laenge2) = iBSStr(TLEIN.Rows(0).Cells("SNR").Text).Trim Then
                                        key.Activated = True
                                        key.Selected = True
                                        Exit Sub
                                    Else
                                        key.Activated = False
                                        key.Selected = False
                                    End If

                                Catch ex As Exception

                                End Try

                            End If
                        End If

                    Next
                Catch ex As Exception

                End Try


                Exit Sub

            ' BEZ, ME_, RAF and RAL need no handling in this event.
            Case "BEZ"
                Exit Sub
            Case "ME_"

            Case "RAF"

            Case "RAL"


        End Select


    End Sub
End Class
