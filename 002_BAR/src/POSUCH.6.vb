' Translates header sort clicks on the top band of the OZANZ grid into a sort string on dtPOS's
' default view, then rebinds the grid to that view. A click on the MARK header inverts every row's
' mark and updates the B_MARK caption instead of sorting. If sorting fails, the handler shows a
' message through ASK and stops. Otherwise, when ZEBRA_EIN is set, it recolours the active row.
' L_OZANZ_FONT sets the cell font size from ozanz_zh.
Option Explicit On
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports BAR.BAR_Global
Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only SortedColumns(0) is read, so any further columns of a multi-column sort are ignored.
    ''' </summary>
    Private Sub OZANZ_BeforeSortChange(ByVal sender As Object, ByVal e As BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange
        Try
            ' Only override first band
            If e.Band.Index > 0 Then
                Exit Sub
            End If

            Dim Grid As UltraGrid = DirectCast(sender, UltraGrid)
            If e.SortedColumns.Count > 0 Then
                Dim sort As String = ""
                ' The display columns GPLV, GPVA, LVME, VAME, EPKA and EPZI each sort by a
                ' differently named dtPOS column. For example, GPLV descending yields "GEPN desc".
                If e.SortedColumns(0).Key.ToUpper = "GPLV" Then
                    sort = sort & "GEPN"
                    If e.SortedColumns(0).SortIndicator = Global.Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        sort = sort & " desc"
                    Else
                        sort = sort & " asc"
                    End If

                ElseIf e.SortedColumns(0).Key.ToUpper = "GPVA" Then
                    sort = sort & "GEVN"
                    If e.SortedColumns(0).SortIndicator = Global.Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        sort = sort & " desc"
                    Else
                        sort = sort & " asc"
                    End If
                ElseIf e.SortedColumns(0).Key.ToUpper = "LVME" Then
                    sort = sort & "LVMN"
                    If e.SortedColumns(0).SortIndicator = Global.Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        sort = sort & " desc"
                    Else
                        sort = sort & " asc"
                    End If
                ElseIf e.SortedColumns(0).Key.ToUpper = "VAME" Then
                    sort = sort & "VAMN"
                    If e.SortedColumns(0).SortIndicator = Global.Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        sort = sort & " desc"
                    Else
                        sort = sort & " asc"
                    End If
                ElseIf e.SortedColumns(0).Key.ToUpper = "EPKA" Then
                    sort = sort & "EPKN"
                    If e.SortedColumns(0).SortIndicator = Global.Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        sort = sort & " desc"
                    Else
                        sort = sort & " asc"
                    End If
                ElseIf e.SortedColumns(0).Key.ToUpper = "EPZI" Then
                    sort = sort & "EPZN"
                    If e.SortedColumns(0).SortIndicator = Global.Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        sort = sort & " desc"
                    Else
                        sort = sort & " asc"
                    End If
                ElseIf e.SortedColumns(0).Key.ToUpper = "MARK" Then
                    Dim row As UltraGridRow
                    Dim Rowsenum As RowEnumerator = OZANZ.Rows.GetEnumerator
                    While Rowsenum.MoveNext
                        row = Rowsenum.Current
                        If row.Cells("MARK").Value = True Then
                            row.Cells("MARK").Value = False
                        Else
                            row.Cells("MARK").Value = True
                        End If

                    End While
                    ' The button caption follows only the first row's new mark; with no rows it offers marking.
                    If OZANZ.Rows.Count = 0 OrElse OZANZ.Rows(0).Cells("MARK").Value = False Then
                        B_MARK.Text = "Alle Markieren"
                    Else
                        B_MARK.Text = "Alle Demarkieren"
                    End If
                Else
                    ' Any other column sorts by its own key in upper case, so key "Name" ascending
                    ' gives "NAME asc". If dtPOS has no such column, the view assignment throws
                    ' and the catch shows the message.
                    sort = sort & e.SortedColumns(0).Key.ToUpper
                    If e.SortedColumns(0).SortIndicator = Global.Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                        sort = sort & " desc"
                    Else
                        sort = sort & " asc"
                    End If
                End If
                ' The order lives in the view, and reassigning it as DataSource rebinds the grid
                ' so the rows appear in that order.
                dtPOS.DefaultView.Sort = sort
                Grid.DataSource = dtPOS.DefaultView
            End If

        Catch ex As Exception
            ' On any failure, T0 carries the message text and B0 the only button caption, while
            ' the other text and button items are cleared. ASK is then called and the handler
            ' returns without the colouring below.
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Bei der 225B Ausgabe ist keine Sortierung nach einer Spalte möglich!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            Call ASK()
            Exit Sub

        End Try

        ' This point is reached after a sort or when no column is sorted. It applies AKT_ZEILE_V
        ' and AKT_ZEILE_H as the active-row fore and back colours on every band.
        If ZEBRA_EIN = True Then
            Try
                Dim band As UltraGridBand
                For Each band In OZANZ.DisplayLayout.Bands
                    Dim bandOverride As UltraGridOverride = band.Override
                    bandOverride.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    bandOverride.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    bandOverride = Nothing
                Next
            Catch ex As Exception
                ' Colouring errors are handed with the current stack trace to Fehlermeldung and do
                ' not stop the handler.
                Dim st As New System.Diagnostics.StackTrace()
                Dim neu As New Fehlermeldung(st, ex, False, "")
            End Try
        End If

    End Sub
    ''' <summary>
    ''' The size is chosen by strictly-greater thresholds on ozanz_zh. For example, 100 gives 11
    ''' points, 121 gives 14, and 50 or below gives 8.
    ''' </summary>
    Private Sub L_OZANZ_FONT()
        If ozanz_zh > 120 Then
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 14
        ElseIf ozanz_zh > 100 Then
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
        ElseIf ozanz_zh > 80 Then
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
        ElseIf ozanz_zh > 60 Then
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
        ElseIf ozanz_zh > 50 Then
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
        Else
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
        End If

    End Sub

End Class
