// Stand-in for Infragistics.Win.UltraWinGrid.RowScrollRegion (Infragistics is not served): the scrolling of
// the grid's rows.
using System;

namespace Infragistics.Win.UltraWinGrid
{
	public class RowScrollRegion
	{
		private readonly UltraGridBase grid;

		internal RowScrollRegion(UltraGridBase grid) { this.grid = grid; }

		public void Scroll(RowScrollAction action)
		{
			int first = grid.View.FirstDisplayedScrollingRowIndex;
			if (first < 0) return;
			// Every action but LineDown scrolls one row up here, unlike UltraGrid, where PageDown,
			// PageUp, Top and Bottom do as named.
			int next = action == RowScrollAction.LineDown ? first + 1 : first - 1;
			if (next >= 0 && next < grid.View.RowCount) grid.View.FirstDisplayedScrollingRowIndex = next;
		}

		/// <summary>Scrolls so that the row is shown.</summary>
		public void ScrollRowIntoView(UltraGridRow row)
		{
			int i = grid.ViewIndexOf(row);
			if (i < 0 || i >= grid.View.RowCount) return;
			int first = grid.View.FirstDisplayedScrollingRowIndex;
			int shown = Math.Max(1, grid.View.DisplayedRowCount(false));
			if (first < 0 || i < first) grid.View.FirstDisplayedScrollingRowIndex = i;
			else if (i >= first + shown) grid.View.FirstDisplayedScrollingRowIndex = Math.Max(0, i - shown + 1);
		}
	}
}
