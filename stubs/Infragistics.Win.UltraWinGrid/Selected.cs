// Stand-in for Infragistics.Win.UltraWinGrid.Selected (Infragistics is not served): the selected rows, cells
// and columns of a grid, kept in step with the selection in the DataGridView.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	public class Selected
	{
		private readonly UltraGridBase grid;
		private readonly SelectedRowsCollection rows;
		private readonly SelectedCellsCollection cells;
		private readonly SelectedColsCollection columns;

		internal Selected(UltraGridBase grid)
		{
			this.grid = grid;
			rows = new SelectedRowsCollection(this);
			cells = new SelectedCellsCollection(this);
			columns = new SelectedColsCollection();
		}

		public SelectedRowsCollection Rows { get { return rows; } }
		public SelectedCellsCollection Cells { get { return cells; } }
		public SelectedColsCollection Columns { get { return columns; } }

		internal UltraGridBase Grid { get { return grid; } }

		internal void Clear()
		{
			rows.ClearInternal();
			cells.ClearInternal();
			columns.Clear();
		}

		/// <summary>Takes over the rows and cells the user selected in the DataGridView.</summary>
		internal void ReadFromView()
		{
			rows.ClearInternal();
			cells.ClearInternal();
			foreach (DataGridViewRow vr in grid.View.SelectedRows)
			{
				UltraGridRow r = grid.ViewRow(vr.Index);
				if (r != null) rows.AddInternal(r);
			}
			if (grid.View.SelectedRows.Count == 0)
				foreach (DataGridViewCell vc in grid.View.SelectedCells)
				{
					UltraGridCell c = grid.ViewCell(vc.RowIndex, vc.ColumnIndex);
					if (c != null) cells.AddInternal(c);
				}
		}

		/// <summary>Shows the selection in the DataGridView.</summary>
		internal void WriteToView()
		{
			DataGridView v = grid.View;
			grid.RunSynced(() =>
			{
				v.ClearSelection();
				foreach (UltraGridRow r in rows)
				{
					int i = grid.ViewIndexOf(r);
					if (i >= 0 && i < v.RowCount) v.Rows[i].Selected = true;
				}
			});
		}
	}
}
