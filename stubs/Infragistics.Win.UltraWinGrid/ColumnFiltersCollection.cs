// Stand-in for Infragistics.Win.UltraWinGrid.ColumnFiltersCollection (Infragistics is not served): the row
// filters of a band, one ColumnFilter per column; a row passes when it meets every column's filter.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class ColumnFiltersCollection : IEnumerable
	{
		private readonly UltraGridBand band;
		private readonly Dictionary<UltraGridColumn, ColumnFilter> filters = new Dictionary<UltraGridColumn, ColumnFilter>();

		internal ColumnFiltersCollection(UltraGridBand band) { this.band = band; }

		public ColumnFilter this[UltraGridColumn column]
		{
			get
			{
				ColumnFilter f;
				if (!filters.TryGetValue(column, out f)) filters[column] = f = new ColumnFilter(column, this);
				return f;
			}
		}

		public ColumnFilter this[string key] { get { return this[band.Columns[key]]; } }

		public ColumnFilter this[int index] { get { return this[band.Columns[index]]; } }

		public int Count { get { return band.Columns.Count; } }

		public void ClearAllFilters()
		{
			foreach (ColumnFilter f in filters.Values) f.FilterConditions.ClearInternal();
			FiltersChanged(null);
		}

		internal bool RowPasses(UltraGridRow row)
		{
			foreach (ColumnFilter f in filters.Values)
				if (!f.MeetsCriteria(row)) return false;
			return true;
		}

		/// <summary>The filters changed: rows are shown again and AfterRowFilterChanged is raised.</summary>
		internal void FiltersChanged(ColumnFilter filter)
		{
			band.RowsChanged();
			UltraGrid grid = band.Grid as UltraGrid;
			if (grid != null && filter != null) grid.FireAfterRowFilterChanged(filter.Column, filter);
		}

		public IEnumerator GetEnumerator()
		{
			var list = new List<ColumnFilter>();
			foreach (UltraGridColumn c in band.Columns) list.Add(this[c]);
			return list.GetEnumerator();
		}
	}
}
