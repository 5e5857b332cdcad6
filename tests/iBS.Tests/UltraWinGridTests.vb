' Tests of the Infragistics.Win.UltraWinGrid stand-in, used the way CYLARIA.ENTW.iBS.iBSuGrid (an UltraGrid)
' is used by the screens: bound to a DataTable, edited by the user, exported to Excel.
Imports System.IO
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Xunit

Public Class UltraWinGridTests

    Private Shared Function Positionen() As DataTable
        Dim dt As New DataTable("KAPOS")
        dt.Columns.Add("POSNR", GetType(String))
        dt.Columns.Add("MENGE", GetType(Decimal))
        dt.Rows.Add("0010", 2.5D)
        dt.Rows.Add("0020", 4D)
        dt.Rows.Add("0030", 1D)
        dt.AcceptChanges()
        Return dt
    End Function

    Private Shared Function ShownGrid(dt As DataTable, form As Form) As UltraGrid
        Dim grid As New UltraGrid() With {.Dock = DockStyle.Fill}
        form.Controls.Add(grid)
        AddHandler grid.InitializeLayout, Sub(s, e) e.Layout.Bands(0).Columns("MENGE").Header.Caption = "Menge"
        grid.DataSource = dt
        form.Show()
        Return grid
    End Function

    <Fact>
    Public Sub CellTypedByTheUserReachesTheBoundTable()
        Dim dt As DataTable = Positionen()
        Using form As New Form()
            Dim grid As UltraGrid = ShownGrid(dt, form)
            Dim updated As String = Nothing
            AddHandler grid.AfterCellUpdate, Sub(s, e) updated = e.Cell.Column.Key
            Dim changes As Integer
            AddHandler grid.CellChange, Sub(s, e) changes += 1
            Dim view As DataGridView = grid.Controls.OfType(Of DataGridView)().Single()
            Assert.Equal("Menge", view.Columns(1).HeaderText)

            view.CurrentCell = view(1, 1)
            view.BeginEdit(True)
            Assert.Equal(0, changes)
            view.EditingControl.Text = "7,25"
            Assert.Equal(1, changes)
            view.EndEdit()
            Assert.Equal(grid.Rows(1), grid.ActiveRow)
            grid.PerformAction(UltraGridAction.NextRow)

            Assert.Equal("MENGE", updated)
            Assert.Equal(7.25D, dt.Rows(1)("MENGE"))
            Assert.Equal(DataRowState.Modified, dt.Rows(1).RowState)
            Assert.Equal(7.25D, grid.Rows(1).Cells("MENGE").Value)
        End Using
    End Sub

    <Fact>
    Public Sub ExcelExportOfTheGridReadsBackWithTheSameRows()
        Dim dt As DataTable = Positionen()
        Dim file As String = Path.Combine(Path.GetTempPath(), "ibs_grid_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Using form As New Form()
            Dim grid As UltraGrid = ShownGrid(dt, form)
            grid.DisplayLayout.Bands(0).Columns("POSNR").SortIndicator = SortIndicator.Descending
            Dim exporter As New UltraGridExcelExporter()
            Dim formats As New List(Of String)
            AddHandler exporter.InitializeColumn, Sub(s, e) formats.Add(e.Column.Key)
            exporter.Export(grid, file)
            Assert.Equal({"POSNR", "MENGE"}, formats.ToArray())
        End Using
        Try
            Dim sheet As Worksheet = Workbook.Load(file).Worksheets(0)
            Assert.Equal("POSNR", CStr(sheet.Rows(0).Cells(0).Value))
            Assert.Equal("Menge", CStr(sheet.Rows(0).Cells(1).Value))
            Dim expected = {"0030", "0020", "0010"}
            For i As Integer = 0 To 2
                Dim source As DataRow = dt.Select("POSNR = '" & expected(i) & "'")(0)
                Assert.Equal(expected(i), CStr(sheet.Rows(i + 1).Cells(0).Value))
                Assert.Equal(CDec(source("MENGE")), CDec(sheet.Rows(i + 1).Cells(1).Value))
            Next
            Assert.Null(sheet.Rows(4).Cells(0).Value)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub ColumnFiltersAndSortDecideTheRowsShown()
        Dim dt As DataTable = Positionen()
        dt.Rows.Add(DBNull.Value, 9D)
        Using form As New Form()
            Dim grid As UltraGrid = ShownGrid(dt, form)
            Dim band As UltraGridBand = grid.DisplayLayout.Bands(0)
            Dim view As DataGridView = grid.Controls.OfType(Of DataGridView)().Single()
            band.ColumnFilters("POSNR").FilterConditions.Add(FilterComparisionOperator.StartsWith, "00")
            band.ColumnFilters("POSNR").FilterConditions.Add(FilterComparisionOperator.Contains, "2")
            Assert.Equal(1, grid.Rows.FilteredInRowCount)
            Assert.Equal(4, grid.Rows.Count)
            band.ColumnFilters.ClearAllFilters()
            band.ColumnFilters("POSNR").FilterConditions.Add(FilterComparisionOperator.Equals, DBNull.Value)
            Assert.Equal(9D, grid.Rows.Cast(Of UltraGridRow)().Single(Function(r) Not r.IsFilteredOut).Cells("MENGE").Value)
            band.ColumnFilters.ClearAllFilters()
            band.SortedColumns.Add("MENGE", True)
            grid.PerformAction(UltraGridAction.FirstRowInGrid)
            Assert.Equal(4, view.RowCount)
            Assert.Equal({9D, 4D, 2.5D, 1D}, grid.Rows.Cast(Of UltraGridRow)().Select(Function(r) CDec(r.Cells("MENGE").Value)).ToArray())
            Assert.Equal(9D, view(1, 0).Value)
        End Using
    End Sub

    <Fact>
    Public Sub HeaderClickUnderExternalSortLeavesTheOrderToTheCode()
        Dim dt As DataTable = Positionen()
        Using form As New Form()
            Dim grid As UltraGrid = ShownGrid(dt, form)
            grid.DisplayLayout.Bands(0).Override.HeaderClickAction = HeaderClickAction.ExternalSortSingle
            Dim sortedBy As String = Nothing
            AddHandler grid.AfterSortChange, Sub(s, e) sortedBy = e.Band.SortedColumns(0).Key
            Dim view As DataGridView = grid.Controls.OfType(Of DataGridView)().Single()
            Dim header As Rectangle = view.GetCellDisplayRectangle(1, -1, False)
            Dim click As New DataGridViewCellMouseEventArgs(1, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, header.X + 5, header.Y + 5, 0))
            GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(view, {click})
            Assert.Equal("MENGE", sortedBy)
            Assert.Equal({2.5D, 4D, 1D}, grid.Rows.Cast(Of UltraGridRow)().Select(Function(r) CDec(r.Cells("MENGE").Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ValueSetByCodeInEditModeOutlastsTheEdit()
        Dim dt As DataTable = Positionen()
        dt.Columns.Add("LEME", GetType(String))
        Using form As New Form()
            Dim grid As UltraGrid = ShownGrid(dt, form)
            AddHandler grid.AfterExitEditMode, Sub(s, e) grid.ActiveCell.Value = CDec(grid.ActiveCell.Value).ToString("0.000")
            Dim view As DataGridView = grid.Controls.OfType(Of DataGridView)().Single()
            view.CurrentCell = view(2, 0)
            view.BeginEdit(True)
            view.EditingControl.Text = "2,5"
            grid.PerformAction(UltraGridAction.ExitEditMode)
            Assert.Equal("2,500", dt.Rows(0)("LEME"))
            view.BeginEdit(True)
            view.EditingControl.Text = "3"
            grid.ActiveCell.Value = "4"
            grid.PerformAction(UltraGridAction.NextRow)
            Assert.Equal("4,000", dt.Rows(0)("LEME"))
        End Using
    End Sub

    <Fact>
    Public Sub ComboKeepsItsValueWhileItsListIsRebound()
        Dim users As New DataTable()
        users.Columns.Add("KEY", GetType(String))
        users.Columns.Add("BEZ", GetType(String))
        users.Rows.Add("AB", "AB - Test")
        users.Rows.Add("CD", "CD - Zweiter")
        Using form As New Form()
            Dim combo As New UltraCombo()
            form.Controls.Add(combo)
            form.Show()
            combo.DataSource = users
            combo.DisplayMember = "BEZ"
            combo.ValueMember = "KEY"
            combo.Value = "CD"
            Dim changes As New List(Of Object)
            AddHandler combo.ValueChanged, Sub(s, e) changes.Add(combo.Value)
            combo.DataSource = Nothing
            combo.DataSource = users.Copy()
            combo.Value = "CD"
            Assert.Empty(changes)
            Assert.Equal("CD - Zweiter", combo.Text)
            combo.Value = "AB"
            Assert.Equal({"AB"}, changes.ToArray())
        End Using
    End Sub

End Class
