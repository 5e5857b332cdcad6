// Stand-in for Infragistics.Win.UltraWinGrid.RowsCollection (Infragistics is not served): the rows of one
// band under one parent row (or the grid's own rows), one UltraGridRow per item of the bound list, ordered
// by the band's sorted columns; rows the column filters reject stay in the collection, filtered out.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class RowsCollection : IEnumerable
	{
		private readonly UltraGridBand band;
		private readonly UltraGridRow parentRow;
		private readonly IList list;
		private readonly List<UltraGridRow> rows = new List<UltraGridRow>();
		private readonly Dictionary<object, UltraGridRow> byItem = new Dictionary<object, UltraGridRow>();
		private List<UltraGridRow> sorted;
		private bool loaded;
		private readonly List<object> changedItems = new List<object>();
		private UltraGridRow templateAddRow;

		internal RowsCollection(UltraGridBand band, UltraGridRow parentRow, IList list)
		{
			this.band = band;
			this.parentRow = parentRow;
			this.list = list;
			var bindingList = list as IBindingList;
			if (parentRow != null && bindingList != null) bindingList.ListChanged += ChildListChanged;
		}

		/// <summary>The child rows of a row changed in the data: they are matched again and shown.</summary>
		private void ChildListChanged(object sender, ListChangedEventArgs e)
		{
			if (loaded) ListChanged(e);
		}

		/// <summary>
		/// The bound list changed: the rows are matched to it again when next needed (so that filling a table
		/// row by row costs one pass), and shown again.
		/// </summary>
		internal void ListChanged(ListChangedEventArgs e)
		{
			if (e.ListChangedType == ListChangedType.ItemChanged && e.NewIndex >= 0 && e.NewIndex < list.Count
				&& (band == null || band.Grid == null || band.Grid.InitializingItem != list[e.NewIndex])) changedItems.Add(list[e.NewIndex]);
			loaded = false;
			// A changed value keeps the order shown until the sort is refreshed, as in the grid.
			if (e.ListChangedType != ListChangedType.ItemChanged) sorted = null;
			if (band != null && band.Grid != null) band.Grid.RefreshView();
		}

		public UltraGridBand Band { get { return band; } }
		public UltraGridRow ParentRow { get { return parentRow; } }
		internal IList List { get { return list; } }

		/// <summary>The rows in the order the grid shows them (sorted by the band's sorted columns).</summary>
		public int Count { get { EnsureRows(); return rows.Count; } }

		public UltraGridRow this[int index] { get { return SortedRows[index]; } }

		public UltraGridRow GetRowAtVisibleIndex(int index)
		{
			int i = 0;
			foreach (UltraGridRow r in SortedRows) if (!r.HiddenResolved && i++ == index) return r;
			return null;
		}

		public int FilteredInRowCount
		{
			get { int n = 0; foreach (UltraGridRow r in SortedRows) if (!r.IsFilteredOut) n++; return n; }
		}

		public int VisibleRowCount
		{
			get { int n = 0; foreach (UltraGridRow r in SortedRows) if (!r.HiddenResolved) n++; return n; }
		}

		public RowEnumerator GetEnumerator() { return new RowEnumerator(SortedRows); }
		IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }

		public UltraGridRow[] All { get { return SortedRows.ToArray(); } }

		/// <summary>
		/// The row for a new entry (InitializeTemplateAddRow when made); activating it adds a new row to the bound
		/// list, and the values set in its cells are the new rows' first values.
		/// </summary>
		public UltraGridRow TemplateAddRow
		{
			get
			{
				if (templateAddRow != null) return templateAddRow;
				templateAddRow = new UltraGridRow(band, parentRow, this, null) { IsTemplateAddRow = true };
				UltraGrid grid = band == null ? null : band.Grid as UltraGrid;
				if (grid != null) grid.FireInitializeTemplateAddRow(templateAddRow);
				return templateAddRow;
			}
		}

		public int IndexOf(UltraGridRow row) { return SortedRows.IndexOf(row); }

		/// <summary>Moves the row to another place in the order shown.</summary>
		public void Move(UltraGridRow row, int newIndex)
		{
			List<UltraGridRow> order = SortedRows;
			if (!order.Remove(row)) return;
			order.Insert(Math.Max(0, Math.Min(newIndex, order.Count)), row);
			UltraGridBase grid = band == null ? null : band.Grid;
			if (grid != null && parentRow == null) grid.RefreshView();
		}

		public void ExpandAll(bool recursive) { foreach (UltraGridRow r in SortedRows) r.ExpandAll(recursive, true); }
		public void CollapseAll(bool recursive) { foreach (UltraGridRow r in SortedRows) r.ExpandAll(recursive, false); }

		/// <summary>Rows sorted by the band's sorted columns (a stable sort of the list order); under an external sort
		/// action the code sorts the data itself and the rows keep the list order.</summary>
		internal List<UltraGridRow> SortedRows
		{
			get
			{
				EnsureRows();
				if (sorted != null) return sorted;
				sorted = new List<UltraGridRow>(rows);
				if (band != null && band.SortedColumns.Count > 0 && !band.SortsExternally)
				{
					var keys = band.SortedColumns.ToArray();
					var pos = new Dictionary<UltraGridRow, int>();
					for (int i = 0; i < rows.Count; i++) pos[rows[i]] = i;
					sorted.Sort((a, b) =>
					{
						foreach (UltraGridColumn c in keys)
						{
							int r = CompareValues(a.Cells[c].Value, b.Cells[c].Value);
							if (r != 0) return c.SortIndicator == SortIndicator.Descending ? -r : r;
						}
						return pos[a].CompareTo(pos[b]);
					});
				}
				return sorted;
			}
		}

		internal static int CompareValues(object x, object y)
		{
			bool nx = x == null || x is DBNull, ny = y == null || y is DBNull;
			if (nx || ny) return nx == ny ? 0 : nx ? -1 : 1;
			if (x is string && y is string) return string.Compare((string)x, (string)y, StringComparison.CurrentCultureIgnoreCase);
			if (x is IComparable && x.GetType() == y.GetType()) return ((IComparable)x).CompareTo(y);
			try { return Convert.ToDecimal(x).CompareTo(Convert.ToDecimal(y)); }
			catch (Exception) { return string.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCultureIgnoreCase); }
		}

		internal void InvalidateOrder()
		{
			sorted = null;
			foreach (UltraGridRow r in rows) r.InvalidateChildOrder();
		}

		/// <summary>Makes the row objects for the list items the first time the rows are needed; InitializeRow for each.</summary>
		internal void EnsureRows()
		{
			if (loaded) return;
			loaded = true;
			object[] changed = changedItems.ToArray();
			changedItems.Clear();
			Reload(changed);
		}

		/// <summary>Matches the rows to the list again: new items get a row (InitializeRow), items gone lose theirs.</summary>
		internal void Reload(params object[] changedItems)
		{
			loaded = true;
			var fresh = new List<UltraGridRow>();
			var added = new List<UltraGridRow>();
			var seen = new Dictionary<object, UltraGridRow>();
			if (list != null)
			{
				for (int i = 0; i < list.Count; i++)
				{
					object item = list[i];
					if (item == null) continue;
					UltraGridRow row;
					if (!byItem.TryGetValue(item, out row))
					{
						row = new UltraGridRow(band, parentRow, this, item);
						added.Add(row);
					}
					row.ListIndex = i;
					seen[item] = row;
					fresh.Add(row);
				}
			}
			byItem.Clear();
			foreach (var kv in seen) byItem[kv.Key] = kv.Value;
			if (added.Count > 0 || fresh.Count != rows.Count) sorted = null;
			rows.Clear();
			rows.AddRange(fresh);
			UltraGridBase grid = band == null ? null : band.Grid;
			if (grid == null) return;
			if (grid.ActiveRow != null && grid.ActiveRow.Band == band && grid.ActiveRow.ParentCollection == this && !rows.Contains(grid.ActiveRow))
				grid.SetActive(null, null);
			foreach (UltraGridRow r in added) grid.FireInitializeRow(r, false);
			foreach (object changedItem in changedItems)
			{
				UltraGridRow changed;
				if (changedItem != null && byItem.TryGetValue(changedItem, out changed) && !added.Contains(changed))
					grid.FireInitializeRow(changed, true);
			}
		}

		internal bool HasRow(object item) { return item != null && byItem.ContainsKey(item); }

		/// <summary>Adds a new item to the bound list (through its IBindingList AddNew) and returns its row.</summary>
		internal UltraGridRow AddNewRow()
		{
			IBindingList bl = list as IBindingList;
			if (bl == null || !bl.AllowNew) return null;
			UltraGrid grid = band.Grid as UltraGrid;
			if (grid != null && !grid.FireBeforeRowInsert(band, parentRow)) return null;
			object item = bl.AddNew();
			loaded = false;
			EnsureRows();
			UltraGridRow row;
			byItem.TryGetValue(item, out row);
			if (row != null)
			{
				row.IsAddRow = true;
				UltraGridRow template = TemplateAddRow;
				foreach (UltraGridColumn c in band.Columns)
				{
					object v = template.Cells[c].Value;
					if (v != null) row.Cells[c].Value = v;
					else if (c.DefaultCellValue != null) row.Cells[c].Value = c.DefaultCellValue;
				}
				row.ClearEdited();
				// The new row is the active row when AfterRowInsert runs (GLPGMVERW edits its ActiveRow there).
				if (grid != null) { grid.RunSynced(() => grid.SetActiveCore(row, null)); grid.FireAfterRowInsert(row); }
			}
			if (band.Grid != null) band.Grid.RefreshView();
			return row;
		}

		internal void CommitAll()
		{
			foreach (UltraGridRow r in rows) r.CommitIfEdited();
		}

		internal void Remove(UltraGridRow row)
		{
			rows.Remove(row);
			if (sorted != null) sorted.Remove(row);
			if (row.ListObject != null) byItem.Remove(row.ListObject);
		}
	}
}
