// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridUIElement (Infragistics is not served): the element tree
// of a grid as it is shown now (row selector header, column headers, rows and cells of the DataGridView), so
// that ElementFromPoint finds the header, row or cell under the mouse.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	public class UltraGridUIElement : UIElement
	{
		private readonly UltraGridBase grid;

		internal UltraGridUIElement(UltraGridBase grid) : base(null, grid)
		{
			this.grid = grid;
			DataGridView v = grid.View;
			Rect = new Rectangle(Point.Empty, grid.ClientSize);
			if (v.RowHeadersVisible && v.ColumnHeadersVisible)
			{
				var rsh = new RowSelectorHeaderUIElement(this) { Rect = v.GetCellDisplayRectangle(-1, -1, false) };
				rsh.ChildElements.Add(new UIElement(rsh) { Rect = rsh.Rect });
				ChildElements.Add(rsh);
			}
			for (int c = 0; c < v.ColumnCount; c++)
			{
				UltraGridColumn col = grid.ViewColumn(c);
				Rectangle hr = v.ColumnHeadersVisible ? v.GetCellDisplayRectangle(c, -1, false) : Rectangle.Empty;
				if (col == null || hr.IsEmpty) continue;
				ChildElements.Add(CreateHeader(this, col, hr, grid));
			}
			int first = v.FirstDisplayedScrollingRowIndex;
			for (int r = first < 0 ? 0 : first, n = 0; r >= 0 && r < v.RowCount && n <= v.DisplayedRowCount(true); r++, n++)
			{
				UltraGridRow row = grid.ViewRow(r);
				Rectangle rr = v.GetRowDisplayRectangle(r, false);
				if (row == null || rr.IsEmpty) continue;
				var re = new UIElement(this, row) { Rect = rr };
				for (int c = 0; c < v.ColumnCount; c++)
				{
					Rectangle cr = v.GetCellDisplayRectangle(c, r, false);
					UltraGridCell cell = grid.ViewCell(r, c);
					if (cell == null || cr.IsEmpty) continue;
					var ce = new CellUIElement(re, cell) { Rect = cr };
					ce.ChildElements.Add(new TextUIElement(ce, cell.Text) { Rect = cr });
					re.ChildElements.Add(ce);
				}
				ChildElements.Add(re);
			}
		}

		/// <summary>The element of a column header with its text, passed through the grid's CreationFilter.</summary>
		internal static HeaderUIElement CreateHeader(UIElement parent, UltraGridColumn col, Rectangle rect, UltraGridBase grid)
		{
			var he = new HeaderUIElement(parent, col.Header) { Rect = rect };
			IUIElementCreationFilter filter = grid is UltraGrid ? ((UltraGrid)grid).CreationFilter : null;
			if (filter == null || !filter.BeforeCreateChildElements(he))
				he.ChildElements.Add(new TextUIElement(he, col.Header.Caption) { Rect = rect });
			if (filter != null) filter.AfterCreateChildElements(he);
			return he;
		}

		/// <summary>The grid's rows stand behind every element of it.</summary>
		protected override object ContextOf(System.Type type)
		{
			if (type == typeof(RowsCollection)) return grid.Rows;
			return base.ContextOf(type);
		}
	}
}
