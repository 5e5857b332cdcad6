' Handles mouse and sort events on the PRANZ grid. A double-click takes the active row's NUMMER
' into PROZUF_NR and calls L_ENDE, but only while PROZUF_NR still holds "PROZUF_NR" or "????"; a
' double-click while ScrollenAktiv is set only clears that flag. Header clicks on the top band
' re-sort dtKABPRO's default view, except MARK, which inverts every row's mark.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Reflection
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "MausEvents Grid"

    Private Sub PRANZ_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PRANZ.DoubleClick

        If ScrollenAktiv Then
            ScrollenAktiv = False
            Exit Sub
        End If
        If PRANZ.ActiveRow Is Nothing Then Exit Sub

        ' Any value other than these two leaves the handler without changing anything.
        If PROZUF_NR = "PROZUF_NR" Then

        ElseIf PROZUF_NR = "????" Then

        Else
            Exit Sub
        End If
        Try
            PROZUF_NR = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
        Catch ex As Exception

        End Try
        L_ENDE()

    End Sub

    Private Sub PRANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles PRANZ.AfterCellActivate
        Try
            Dim zelle As String = PRANZ.ActiveCell.Value
        Catch ex As Exception

        End Try
    End Sub
    Private Sub PRANZ_BeforeSortChange(sender As Object, e As UltraWinGrid.BeforeSortChangeEventArgs) Handles PRANZ.BeforeSortChange
        Try
            ' Child bands return without cancelling, so the grid applies its own sort there.
            If e.Band.Index > 0 Then Exit Sub

            Dim uGrid As UltraGrid = sender
            If e.SortedColumns.Count > 0 Then
                Dim order As String = ""

                ' A KALKA header sorts by the KALKN data column, so a descending indicator gives
                ' "KALKN desc".
                If e.SortedColumns(0).Key.ToUpper = "KALKA" Then
                    order &= "KALKN"
                    If e.SortedColumns(0).SortIndicator = UltraWinGrid.SortIndicator.Descending Then
                        order &= " desc"
                    Else
                        order &= " asc"
                    End If
                ElseIf e.SortedColumns(0).Key.ToUpper = "MARK" Then
                    ' Cancelling stops the grid's own sort; the header click inverts each row's
                    ' MARK instead.
                    e.Cancel = True
                    For Each r As UltraGridRow In PRANZ.Rows
                        If r.Cells("MARK").Value = True Then
                            r.Cells("MARK").Value = False
                        Else
                            r.Cells("MARK").Value = True
                        End If


                    Next
                    If PRANZ.Rows.Count = 0 Then Exit Sub
                    ' The button caption follows the first row's new MARK value.
                    If PRANZ.Rows(0).Cells("MARK").Value = False Then
                        B_MARK.Text = "Alle Markieren"

                    Else
                        B_MARK.Text = "Alle Demarkieren"

                    End If
                    Exit Sub
                Else
                    order &= e.SortedColumns(0).Key.ToUpper
                    If e.SortedColumns(0).SortIndicator = UltraWinGrid.SortIndicator.Descending Then
                        order &= " desc"
                    Else
                        order &= " asc"
                    End If
                End If
                ' The order string is applied to the view, and the view is bound to the grid
                ' again.
                dtKABPRO.DefaultView.Sort = order
                uGrid.DataSource = dtKABPRO.DefaultView
            End If
        Catch ex As Exception
            ' Errors are passed with a stack trace to Fehlermeldung and are not rethrown.
            Dim st As New StackTrace(True)

            Dim f As New Fehlermeldung(st, ex, False, MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

#End Region


End Class
'end class
'end namespace
