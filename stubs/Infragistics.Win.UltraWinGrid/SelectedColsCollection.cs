// Stand-in for Infragistics.Win.UltraWinGrid.SelectedColsCollection (Infragistics is not served): the selected column headers of a grid.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class SelectedColsCollection : IEnumerable
	{
		private readonly List<ColumnHeader> headers = new List<ColumnHeader>();

		public int Count { get { return headers.Count; } }
		public ColumnHeader this[int index] { get { return headers[index]; } }
		public void Add(ColumnHeader header) { if (!headers.Contains(header)) headers.Add(header); }
		public void Clear() { headers.Clear(); }

		public IEnumerator GetEnumerator() { return new List<ColumnHeader>(headers).GetEnumerator(); }
	}
}
