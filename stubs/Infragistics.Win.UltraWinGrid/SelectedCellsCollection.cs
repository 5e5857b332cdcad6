// Stand-in for Infragistics.Win.UltraWinGrid.SelectedCellsCollection (Infragistics is not served): the selected cells of a grid.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class SelectedCellsCollection : IEnumerable
	{
		private readonly Selected owner;
		private readonly List<UltraGridCell> cells = new List<UltraGridCell>();

		internal SelectedCellsCollection(Selected owner) { this.owner = owner; }

		public int Count { get { return cells.Count; } }
		public UltraGridCell this[int index] { get { return cells[index]; } }
		public bool Contains(UltraGridCell cell) { return cells.Contains(cell); }
		/// <summary>
		/// Only the list changes here, not the view; in Infragistics the added cell shows as
		/// selected.
		/// </summary>
		public void Add(UltraGridCell cell) { if (!cells.Contains(cell)) cells.Add(cell); }
		public void Remove(UltraGridCell cell) { cells.Remove(cell); }
		public void Clear() { cells.Clear(); }

		internal void AddInternal(UltraGridCell cell) { cells.Add(cell); }
		internal void ClearInternal() { cells.Clear(); }

		public IEnumerator GetEnumerator() { return new List<UltraGridCell>(cells).GetEnumerator(); }
	}
}
