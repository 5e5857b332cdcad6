// Stand-in for Infragistics.Win.UltraWinGrid.RowEnumerator (Infragistics is not served): walks a RowsCollection.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class RowEnumerator : IEnumerator, IEnumerable
	{
		private readonly List<UltraGridRow> items;
		private int index = -1;

		internal RowEnumerator(List<UltraGridRow> items) { this.items = new List<UltraGridRow>(items); }

		public UltraGridRow Current { get { return items[index]; } }
		object IEnumerator.Current { get { return Current; } }
		public bool MoveNext() { return ++index < items.Count; }
		public void Reset() { index = -1; }
		public IEnumerator GetEnumerator() { return this; }
	}
}
