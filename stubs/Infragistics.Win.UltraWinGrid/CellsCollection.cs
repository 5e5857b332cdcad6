// Stand-in for Infragistics.Win.UltraWinGrid.CellsCollection (Infragistics is not served): the cells of a row,
// one per column of its band, made when first asked for.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class CellsCollection : IEnumerable
	{
		private readonly UltraGridRow row;
		private readonly Dictionary<UltraGridColumn, UltraGridCell> cells = new Dictionary<UltraGridColumn, UltraGridCell>();

		internal CellsCollection(UltraGridRow row) { this.row = row; }

		public int Count { get { return row.Band == null ? 0 : row.Band.Columns.Count; } }

		public UltraGridCell this[UltraGridColumn column]
		{
			get
			{
				UltraGridCell cell;
				if (!cells.TryGetValue(column, out cell)) cells[column] = cell = new UltraGridCell(row, column);
				return cell;
			}
		}

		public UltraGridCell this[string key] { get { return this[row.Band.Columns[key]]; } }

		public UltraGridCell this[int index] { get { return this[row.Band.Columns[index]]; } }

		public bool Exists(string key) { return row.Band != null && row.Band.Columns.Exists(key); }

		public CellEnumerator GetEnumerator()
		{
			var list = new List<UltraGridCell>();
			if (row.Band != null) foreach (UltraGridColumn c in row.Band.Columns) list.Add(this[c]);
			return new CellEnumerator(list);
		}

		IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
	}
}
