// Part of the Infragistics.Win.UltraWinGrid stand-in (Infragistics is not served): carries out
// UltraGrid.PerformAction on the rows and cells shown in the grid, the way the keys would.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	internal class GridActions
	{
		private readonly UltraGrid grid;

		internal GridActions(UltraGrid grid) { this.grid = grid; }

		private int RowPos { get { return grid.ActiveRow == null ? -1 : grid.ViewIndexOf(grid.ActiveRow); } }

		private int ColPos { get { return grid.ViewColumnIndexOf(grid.ActiveCell); } }

		private int ColCount { get { return grid.ViewColumnCountOf(grid.ActiveRow ?? grid.ViewRow(0)); } }

		private int PageRows { get { return System.Math.Max(1, grid.View.DisplayedRowCount(false)); } }

		private bool GoRow(int row, bool keepCell)
		{
			UltraGridRow r = grid.ViewRow(row);
			if (r == null) return false;
			UltraGridColumn col = keepCell && grid.ActiveCell != null ? grid.ActiveCell.Column : null;
			grid.SetActive(r, col == null ? null : r.Cells[col]);
			return true;
		}

		private bool GoCell(int row, int col)
		{
			UltraGridRow r = grid.ViewRow(row);
			UltraGridColumn c = grid.ViewColumnOf(r, System.Math.Min(col, grid.ViewColumnCountOf(r) - 1));
			if (r == null || c == null) return false;
			grid.SetActive(r, r.Cells[c]);
			return true;
		}

		/// <summary>
		/// Moves to the next (or previous) cell, wrapping to the next (previous) row. A disabled cell cannot be
		/// activated and is passed over; by Tab, so is a cell of a column that is no tab stop.
		/// </summary>
		private bool Step(int delta, bool byTab)
		{
			int r = RowPos, c = ColPos, n = ColCount;
			if (r < 0 || n == 0) return GoCell(0, 0);
			for (int tries = n * 2; tries > 0; tries--)
			{
				c += delta;
				if (c >= n) { c = 0; r++; }
				else if (c < 0) { c = n - 1; r--; }
				UltraGridRow row = grid.ViewRow(r);
				UltraGridColumn col = grid.ViewColumnOf(row, c);
				if (row == null || col == null) return false;
				if (row.Cells[col].Activation != Activation.Disabled && (!byTab || col.TabStop)) return GoCell(r, c);
			}
			return false;
		}

		internal bool Perform(UltraGridAction action)
		{
			grid.EnsureView();
			int r = RowPos, c = System.Math.Max(ColPos, 0);
			switch (action)
			{
				case UltraGridAction.NextRow:
				case UltraGridAction.BelowRow:
				case UltraGridAction.NextRowByTab:
				case UltraGridAction.NextRowByVisiblePosition:
				case UltraGridAction.NextRowInGrid:
					return GoRow(r + 1, false);
				case UltraGridAction.PrevRow:
				case UltraGridAction.AboveRow:
					return GoRow(r - 1, false);
				case UltraGridAction.BelowCell:
					return grid.ActiveCell == null ? GoRow(r + 1, false) : GoCell(r + 1, c);
				case UltraGridAction.AboveCell:
					return grid.ActiveCell == null ? GoRow(r - 1, false) : GoCell(r - 1, c);
				case UltraGridAction.NextCell:
				case UltraGridAction.CellRight:
				case UltraGridAction.NextColumn:
				case UltraGridAction.NextColByPos:
				case UltraGridAction.NextColVisibleCell:
					return Step(1, false);
				case UltraGridAction.NextCellByTab:
				case UltraGridAction.NextCellByTabAcrossRows:
					return Step(1, true);
				case UltraGridAction.PrevCell:
				case UltraGridAction.CellLeft:
				case UltraGridAction.PrevColumn:
				case UltraGridAction.PrevColByPos:
				case UltraGridAction.PrevColVisibleCell:
					return Step(-1, false);
				case UltraGridAction.PrevCellByTab:
				case UltraGridAction.PrevCellByTabAcrossRows:
					return Step(-1, true);
				// FirstRowInBand goes to the first row of the whole view here, the same as
				// FirstRowInGrid, while UltraGrid goes to the first row of the active row's band.
				case UltraGridAction.FirstRowInGrid:
				case UltraGridAction.FirstRowInBand:
				case UltraGridAction.FirstRowInPage:
					return GoRow(0, true);
				// LastRowInBand likewise goes to the last row of the whole view here, while
				// UltraGrid stays within the active row's band.
				case UltraGridAction.LastRowInGrid:
				case UltraGridAction.LastRowInBand:
				case UltraGridAction.LastRowInPage:
					return GoRow(grid.ViewRowCount - 1, true);
				case UltraGridAction.FirstCellInRow:
				case UltraGridAction.FirstColInBand:
				case UltraGridAction.FirstColInGrid:
				case UltraGridAction.FirstColumnInGrid:
				case UltraGridAction.FirstCell:
				case UltraGridAction.FirstCol:
				case UltraGridAction.FirstColumn:
				case UltraGridAction.FirstColActiveCell:
					return GoCell(System.Math.Max(r, 0), 0);
				case UltraGridAction.LastCellInRow:
				case UltraGridAction.LastColInBand:
				case UltraGridAction.LastColInGrid:
				case UltraGridAction.LastCell:
				case UltraGridAction.LastCol:
				case UltraGridAction.LastColumn:
				case UltraGridAction.LastColActiveCell:
					return GoCell(System.Math.Max(r, 0), ColCount - 1);
				case UltraGridAction.FirstCellInBand:
				case UltraGridAction.FirstCellInGrid:
				case UltraGridAction.FirstRowFirstColumn:
				case UltraGridAction.FirstRowFirstCell:
					return GoCell(0, 0);
				case UltraGridAction.LastCellInBand:
				case UltraGridAction.LastCellInGrid:
				case UltraGridAction.LastRowLastColumn:
					return GoCell(grid.ViewRowCount - 1, ColCount - 1);
				case UltraGridAction.PageDownCell:
				case UltraGridAction.PageDownRow:
				case UltraGridAction.PageDown:
				case UltraGridAction.NextRowPage:
				case UltraGridAction.NextPage:
					return GoRow(System.Math.Min(r + PageRows, grid.ViewRowCount - 1), action == UltraGridAction.PageDownCell);
				case UltraGridAction.PageUpCell:
				case UltraGridAction.PageUpRow:
				case UltraGridAction.PageUp:
				case UltraGridAction.PrevRowPage:
				case UltraGridAction.PrevPage:
					return GoRow(System.Math.Max(r - PageRows, 0), action == UltraGridAction.PageUpCell);
				case UltraGridAction.ActivateCell:
					return grid.ActiveRow != null && GoCell(r, c);
				case UltraGridAction.DeactivateCell:
					if (grid.ActiveCell == null) return false;
					grid.ActiveCell = null;
					return true;
				case UltraGridAction.EnterEditMode:
					if (grid.ActiveCell == null || !grid.ActiveCell.CanEdit) return false;
					grid.EnterEditMode();
					return true;
				case UltraGridAction.ExitEditMode:
					return grid.ExitEditMode(false);
				case UltraGridAction.UndoCell:
					return grid.ExitEditMode(true);
				case UltraGridAction.CommitRow:
				case UltraGridAction.SaveRow:
				case UltraGridAction.Update:
					grid.ExitEditMode(false);
					return grid.ActiveRow != null && grid.ActiveRow.Update();
				case UltraGridAction.ExpandRow:
				case UltraGridAction.ExpandActiveRow:
					if (grid.ActiveRow == null) return false;
					grid.ActiveRow.Expanded = true;
					return true;
				case UltraGridAction.CollapseRow:
				case UltraGridAction.CollapseActiveRow:
				case UltraGridAction.Collapse:
				case UltraGridAction.ToggleCollapse:
					if (grid.ActiveRow == null) return false;
					grid.ActiveRow.Expanded = false;
					return true;
				case UltraGridAction.ToggleRowExpansion:
				case UltraGridAction.ToggleExpandRow:
				case UltraGridAction.ToggleExpand:
				case UltraGridAction.ToggleExpansion:
					if (grid.ActiveRow == null) return false;
					grid.ActiveRow.Expanded = !grid.ActiveRow.Expanded;
					return true;
				case UltraGridAction.CollapseAll:
				case UltraGridAction.AllRowsCollapsed:
					grid.Rows.CollapseAll(true);
					return true;
				case UltraGridAction.ExpandAllRows:
					grid.Rows.ExpandAll(true);
					return true;
				case UltraGridAction.BelowCellEditEnter:
				case UltraGridAction.AboveCellEditEnter:
					if (!GoCell(action == UltraGridAction.BelowCellEditEnter ? r + 1 : r - 1, c)) return false;
					return Perform(UltraGridAction.EnterEditMode);
				case UltraGridAction.NextRowFirstCell:
					return GoCell(r + 1, 0);
				case UltraGridAction.ParentRow:
					if (grid.ActiveRow == null || grid.ActiveRow.ParentRow == null) return false;
					grid.ActiveRow = grid.ActiveRow.ParentRow;
					return true;
				case UltraGridAction.AddRow:
				case UltraGridAction.AppendRow:
					return grid.DisplayLayout.Bands.Count > 0 && grid.DisplayLayout.Bands[0].AddNew() != null;
				case UltraGridAction.ToggleRowSel:
					if (grid.ActiveRow == null) return false;
					grid.ActiveRow.Selected = !grid.ActiveRow.Selected;
					return true;
				case UltraGridAction.ToggleCellSel:
					if (grid.ActiveCell == null) return false;
					grid.ActiveCell.Selected = !grid.ActiveCell.Selected;
					return true;
				case UltraGridAction.DeleteRows:
					return grid.DeleteSelectedRows(true);
				case UltraGridAction.AutoFitAllColumns:
				case UltraGridAction.FitColumnsToGrid:
					grid.View.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells);
					return true;
				// ToggleDropdown, NextActivation, ExitGroupByRow and every action not listed above
				// do nothing here and return false, while UltraGrid carries out such actions, for
				// example dropping down or closing the active cell's list on ToggleDropdown.
				case UltraGridAction.ToggleDropdown:
				case UltraGridAction.NextActivation:
				case UltraGridAction.ExitGroupByRow:
				default:
					return false;
			}
		}

	}
}
