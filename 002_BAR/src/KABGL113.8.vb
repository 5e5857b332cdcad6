' Builds a grid of positions from the rows of dtKABPOS and handles the grid's keyboard, activation
' and sort events so the user can mark positions. L_OZ_LIST hides and unbinds OZANZ, then copies
' each source row into a new "PO" table: numbers become formatted text and MARK starts as False.
' While it runs, it advances the UPB progress bar and the status text, then rebinds and shows the
' grid. The event handlers share the MARK column: Space toggles it for one row, and a sort request
' on MARK inverts it for every row.
Option Explicit On 

Imports System.Data.OleDb
Imports Microsoft.VisualBasic

Imports GL
Imports GL.GLModule

Imports System

Partial Friend Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub L_OZ_LIST()
        ' Postenliste

        OZANZ.Hide()
        ' The grid is hidden and unbound before the rebuild and bound again only after the last
        ' row is added, so it never shows a half-filled table.
        OZANZ.DataSource = Nothing

        ' The wait cursor is set back to the arrow once the grid is shown again.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim DTAnz As New DataTable("PO")
        DTAnz.Columns.Add("MARK", GetType(System.Boolean))
        DTAnz.Columns.Add("DROZ", GetType(System.String))
        DTAnz.Columns.Add("OZ__", GetType(System.String))
        DTAnz.Columns.Add("KURZ", GetType(System.String))
        DTAnz.Columns.Add("LVME", GetType(System.String))
        DTAnz.Columns.Add("ME__", GetType(System.String))
        DTAnz.Columns.Add("PART", GetType(System.String))
        DTAnz.Columns.Add("EPZI", GetType(System.String))
        DTAnz.Columns.Add("PROZ", GetType(System.String))
        DTAnz.Columns.Add("NANR", GetType(System.String))
        DTAnz.Columns.Add("VAME", GetType(System.String))
        DTAnz.Columns.Add("GWNR", GetType(System.String))
        DTAnz.Columns.Add("EPKA", GetType(System.String))
        DTAnz.Columns.Add("EPFA", GetType(System.String))

        ' LEPO, P_TRE and P_SORT are reset on every reload.
        LEPO = ""

        Dim X As Integer = 0
        Dim OZ_STR As String = ""
        For I As Integer = 0 To dtKABPOS.Rows.Count - 1

            ' Progress is reported every N rows, with N chosen by the row count. With 250 rows, X
            ' = I Mod 50, so the bar steps at I = 50, 100, 150 and 200. Under 50 rows X stays 0,
            ' so it steps on every row after the first.
            If dtKABPOS.Rows.Count < 50 Then
                X = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                X = I Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                X = I Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                X = I Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                X = I Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                X = I Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                X = I Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                X = I Mod 500
            Else
                X = I Mod 1000
            End If

            If X = 0 And I > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                ' Repaints the form so the status text shows during the loop.
                Me.Refresh()
            End If

            ' The raw OZ is passed with the G_ variables, and G_DROZ is read afterwards into the
            ' DROZ column.
            Call KAS113_LSHIFT(dtKABPOS.Rows(I).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            drPO = DTAnz.NewRow

            drPO.Item("MARK") = False
            drPO.Item("DROZ") = G_DROZ
            drPO.Item("OZ__") = dtKABPOS.Rows(I).Item("OZ")
            drPO.Item("KURZ") = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim
            ' Amounts are stored as text in the current culture. Quantities keep three decimals
            ' (1234.5 becomes "1,234.500"), and prices keep two.
            drPO.Item("LVME") = iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")).ToString("###,###,##0.000")
            drPO.Item("ME__") = iBSStr(dtKABPOS.Rows(I).Item("DIM")).Trim
            drPO.Item("EPZI") = iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")).ToString("###,###,##0.00")
            ' The percentage has no grouping, so 12.5 becomes "12.50".
            drPO.Item("PROZ") = iBSDec(dtKABPOS.Rows(I).Item("PROZENT")).ToString("##0.00")
            drPO.Item("NANR") = iBSStr(dtKABPOS.Rows(I).Item("NACH_NR")).Trim
            ' When POSART is "N" or reads as 1, PART stays empty. Any other code is passed to
            ' L_LESE_PA, and its OZ_STR result is stored.
            If iBSStr(dtKABPOS.Rows(I).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(I).Item("POSART")) = 1 Then
            Else
                Call L_LESE_PA(iBSStr(dtKABPOS.Rows(I).Item("POSART")).Trim, OZ_STR)
                drPO.Item("PART") = OZ_STR
            End If
            drPO.Item("VAME") = iBSDec(dtKABPOS.Rows(I).Item("VA_MENGE")).ToString("###,###,##0.000")
            drPO.Item("GWNR") = iBSStr(dtKABPOS.Rows(I).Item("GEWERK")).Trim
            drPO.Item("EPKA") = iBSDec(dtKABPOS.Rows(I).Item("EP_KAL")).ToString("###,###,##0.00")
            drPO.Item("EPFA") = iBSDec(dtKABPOS.Rows(I).Item("EP_FAK")).ToString("###,###,##0.00")

            DTAnz.Rows.Add(drPO)

        Next

        P_TRE = False

        OZANZ.DataSource = DTAnz

        iBS_SetStatusText("Fertig")
        Me.Refresh()


        P_SORT = ""


        OZANZ.Show()

        OZANZ.Focus()

        System.Windows.Forms.Cursor.Current = Cursors.Arrow

        Call L_PB_ANZ("AUS", 0)

    End Sub

    Private Sub OZANZ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.GotFocus

        iBS_SetStatusText("Wählen Sie die Position")
        Me.Refresh()


    End Sub

    Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown

        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Enter
                ' Enter moves to the next cell, and Handled stops the grid's own Enter handling.
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.Space
                ' Space toggles MARK on the active row, then moves on, so repeated presses mark
                ' consecutive cells.
                If OZANZ.ActiveRow Is Nothing Then Exit Select

                If OZANZ.ActiveRow.Cells("MARK").Value = True Then
                    OZANZ.ActiveRow.Cells("MARK").Value = False
                Else
                    OZANZ.ActiveRow.Cells("MARK").Value = True
                End If

                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
                e.Handled = True
            Case Else


        End Select


    End Sub

    Private Sub OZANZ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseClick


    End Sub

    Private Sub OZANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseDoubleClick


    End Sub

    Private Sub OZANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate

        If OZANZ.ActiveRow Is Nothing Then Exit Sub

        Try


            ' Shows the active row's short text in the status bar, and any error while reading it
            ' is ignored.
            iBS_SetStatusText(iBSStr(OZANZ.ActiveRow.Cells("KURZ").Value).Trim)

        Catch ex As Exception

        Finally

        End Try

    End Sub

    Private Sub OZANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterCellActivate

        If OZANZ.ActiveCell Is Nothing Then Exit Sub


    End Sub

    Private Sub OZANZ_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange

        Try
            ' Only the top band (index 0) is handled.
            If e.Band.Index > 0 Then
                Exit Sub
            End If
            ' Before SORTCHANGE -----------------------------------------------------------------

            Dim oGrid As Infragistics.Win.UltraWinGrid.UltraGrid = DirectCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)

            If e.SortedColumns.Count > 0 Then

                Dim STR_ORDER As String = ""

                ' A sort request on MARK (key compared case-insensitively) inverts the mark of
                ' every row. The sort itself is not cancelled here.
                If e.SortedColumns(0).Key.ToUpper = "MARK" Then

                    Dim rowMark As Infragistics.Win.UltraWinGrid.UltraGridRow

                    For Each rowMark In OZANZ.Rows

                        If CBool(rowMark.Cells("MARK").Value) = True Then
                            rowMark.Cells("MARK").Value = False
                        Else
                            rowMark.Cells("MARK").Value = True
                        End If
                    Next

                End If

            End If
        Catch ex As Exception
            ' Errors are passed with the current stack trace to Fehlermeldung instead of being
            ' raised.
            Dim st As New StackTrace(0, True)
            Dim fb As New Fehlermeldung(st, ex)
        End Try

    End Sub

End Class
