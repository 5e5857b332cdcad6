// Stand-in for Infragistics.Win.UltraWinGrid.SortedColumnsCollection (Infragistics is not served): the columns a
// band's rows are sorted by, in order.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Keeps a band's sort columns in order; Add only sets the column's SortIndicator and returns
	/// its list position, -1 when absent, while Clear resets each indicator and has the band
	/// reorder its rows.
	/// </summary>
	public class SortedColumnsCollection : IEnumerable
	{
		private readonly UltraGridBand band;
		private readonly List<UltraGridColumn> columns = new List<UltraGridColumn>();

		internal SortedColumnsCollection(UltraGridBand band) { this.band = band; }

		public int Count { get { return columns.Count; } }
		public UltraGridColumn this[int index] { get { return columns[index]; } }
		public UltraGridColumn this[string key] { get { return columns.Find(c => string.Equals(c.Key, key, System.StringComparison.OrdinalIgnoreCase)); } }
		public bool Contains(UltraGridColumn column) { return columns.Contains(column); }

		public int Add(string key, bool descending) { return Add(band.Columns[key], descending, false); }
		public int Add(string key, bool descending, bool groupBy) { return Add(band.Columns[key], descending, groupBy); }
		public int Add(UltraGridColumn column, bool descending) { return Add(column, descending, false); }

		/// <summary>Sorts by the column too (group-by is shown as a plain sort).</summary>
		public int Add(UltraGridColumn column, bool descending, bool groupBy)
		{
			column.SortIndicator = descending ? SortIndicator.Descending : SortIndicator.Ascending;
			return columns.IndexOf(column);
		}

		public void Clear()
		{
			foreach (UltraGridColumn c in columns.ToArray()) c.SortIndicator = SortIndicator.None;
			columns.Clear();
			band.RowsChanged();
		}

		/// <summary>Sorts the rows again (after their values changed).</summary>
		public void RefreshSort(bool regroupBy) { band.RowsChanged(); }

		internal UltraGridColumn[] ToArray() { return columns.ToArray(); }
		internal void AddInternal(UltraGridColumn column) { columns.Add(column); }
		internal void RemoveInternal(UltraGridColumn column) { columns.Remove(column); }
		internal void ClearInternal() { columns.Clear(); }

		public IEnumerator GetEnumerator() { return new List<UltraGridColumn>(columns).GetEnumerator(); }
	}
}
