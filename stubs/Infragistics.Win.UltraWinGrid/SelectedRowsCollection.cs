// Stand-in for Infragistics.Win.UltraWinGrid.SelectedRowsCollection (Infragistics is not served): the selected rows of a grid.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Keeps the selected rows in order; the public changes push the selection to the view through
	/// the owner, the internal ones do not, and enumeration walks a copy.
	/// </summary>
	public class SelectedRowsCollection : IEnumerable
	{
		private readonly Selected owner;
		private readonly List<UltraGridRow> rows = new List<UltraGridRow>();

		internal SelectedRowsCollection(Selected owner) { this.owner = owner; }

		public int Count { get { return rows.Count; } }
		public UltraGridRow this[int index] { get { return rows[index]; } }
		public bool Contains(UltraGridRow row) { return rows.Contains(row); }

		public void Add(UltraGridRow row)
		{
			if (rows.Contains(row)) return;
			rows.Add(row);
			owner.WriteToView();
		}

		public void Remove(UltraGridRow row)
		{
			if (rows.Remove(row)) owner.WriteToView();
		}

		public void Clear()
		{
			rows.Clear();
			owner.WriteToView();
		}

		public void AddRange(UltraGridRow[] range)
		{
			foreach (UltraGridRow r in range) if (!rows.Contains(r)) rows.Add(r);
			owner.WriteToView();
		}

		internal void AddInternal(UltraGridRow row) { rows.Add(row); }
		internal void ClearInternal() { rows.Clear(); }

		public RowEnumerator GetEnumerator() { return new RowEnumerator(new List<UltraGridRow>(rows)); }
		IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
	}
}
