' Handles three events of the RKANZ grid. Sorting the top band is done through dtRKO.DefaultView,
' which is then bound to the grid again. Resizing a row stores its height in rkanz_zh and applies
' the font again. Moving a column keeps the amount columns RSUM and ZSUM, and the date columns
' RDAT and ZDAT, at matching widths. The StartMerker and KeineEvents flags suppress that width
' handler.
Imports CYLARIA.ENTW.iBS.iBSForm
Imports Infragistics.Win.UltraWinGrid
Imports iBS.Datenbank
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports BAR.SqlAnzeige
Imports BAR.DruckLabel
Imports CYLARIA.ENTW.iBS
Imports BAR.ProgressBar
Imports GL



Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm



    ''' <summary>
    ''' Sortierung
    ''' </summary>
    Private Sub RKANZ_BeforeSortChange(sender As Object, e As BeforeSortChangeEventArgs) Handles RKANZ.BeforeSortChange
        Dim grid As UltraGrid
        Dim sort As String

        Try
            ' Only band 0 is sorted through the view; sorting in child bands is left to the grid.
            If e.Band.Index > 0 Then Exit Sub

            grid = DirectCast(sender, UltraGrid)

            If e.SortedColumns.Count > 0 Then
                sort = ""
                ' Only the first sorted column counts. RSUM, ZSUM and RDAT are sorted by the dtRKO
                ' columns RSUN, ZSUN and RDAN instead, so a descending RSUM gives "RSUN desc". Any
                ' other key is used, upper-cased, as the column name.
                If e.SortedColumns(0).Key.ToUpper = "RSUM" Then
                    sort += "RSUN"
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        sort += " desc"
                    Else
                        sort += " asc"
                    End If

                ElseIf e.SortedColumns(0).Key.ToUpper = "ZSUM" Then
                    sort += "ZSUN"
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        sort += " desc"
                    Else
                        sort += " asc"
                    End If

                ElseIf e.SortedColumns(0).Key.ToUpper = "RDAT" Then
                    sort += "RDAN"
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        sort += " desc"
                    Else
                        sort += " asc"
                    End If
                Else
                    sort += e.SortedColumns(0).Key.ToUpper
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        sort += " desc"
                    Else
                        sort += " asc"
                    End If
                End If

                dtRKO.DefaultView.Sort = sort
                ' Binding the sorted view again makes the grid show the new order.
                grid.DataSource = dtRKO.DefaultView
            End If
        Catch ex As Exception
            Call MsgBox("Sort: " & vbLf & ex.Message)
            ' Leaving here also skips resetting the row colours.
            Exit Sub
        End Try

        ' After rebinding, every band gets the active-row colours from BAR_Global.
        If ZEBRA_EIN Then
            Try
                For Each mBand As UltraGridBand In RKANZ.DisplayLayout.Bands
                    With mBand.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Call MsgBox("Fehler RKANZ_BeforeSortChange ..." & vbLf & ex.Message)
                Exit Sub
            End Try
        End If

    End Sub

    Private Sub RKANZ_AfterRowResize(sender As Object, e As RowEventArgs) Handles RKANZ.AfterRowResize
        ' The height comes from the resized row and is kept in rkanz_zh.
        rkanz_zh = iBSInt(e.Row.Height)
        ' The height is shown in the status bar before L_RKANZ_FONT runs.
        Call Me.iBS_SetStatusText(CStr(rkanz_zh))
        Call L_RKANZ_FONT()
    End Sub

    Private Sub RKANZ_AfterColPosChanged(sender As Object, e As AfterColPosChangedEventArgs) Handles RKANZ.AfterColPosChanged
        If StartMerker Then Exit Sub
        If KeineEvents Then Exit Sub
        ' The flag is set while the widths change, so this handler does not run again for them.
        KeineEvents = True
        ' Only the first moved header is checked, and the first caption match wins. "Rechnung"
        ' copies the RSUM width to ZSUM and "Zahlung" does the reverse, while "vom" and "am" pair
        ' RDAT with ZDAT.
        If e.ColumnHeaders(0).Caption.IndexOf("Rechnung") >= 0 Then
            RKANZ.DisplayLayout.Bands(0).Columns("ZSUM").Width = RKANZ.DisplayLayout.Bands(0).Columns("RSUM").Width
        ElseIf e.ColumnHeaders(0).Caption.IndexOf("vom") >= 0 Then
            RKANZ.DisplayLayout.Bands(0).Columns("ZDAT").Width = RKANZ.DisplayLayout.Bands(0).Columns("RDAT").Width
        ElseIf e.ColumnHeaders(0).Caption.IndexOf("Zahlung") >= 0 Then
            RKANZ.DisplayLayout.Bands(0).Columns("RSUM").Width = RKANZ.DisplayLayout.Bands(0).Columns("ZSUM").Width
        ElseIf e.ColumnHeaders(0).Caption.IndexOf("am") >= 0 Then
            RKANZ.DisplayLayout.Bands(0).Columns("RDAT").Width = RKANZ.DisplayLayout.Bands(0).Columns("ZDAT").Width
        End If
        KeineEvents = False
    End Sub


End Class
