// Stand-in for Infragistics.Win.UltraWinGrid.ColumnEnumerator (Infragistics is not served): walks a ColumnsCollection.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class ColumnEnumerator : IEnumerator, IEnumerable
	{
		private readonly List<UltraGridColumn> items;
		private int index = -1;

		internal ColumnEnumerator(List<UltraGridColumn> items) { this.items = new List<UltraGridColumn>(items); }

		public UltraGridColumn Current { get { return items[index]; } }
		object IEnumerator.Current { get { return Current; } }
		public bool MoveNext() { return ++index < items.Count; }
		public void Reset() { index = -1; }
		public IEnumerator GetEnumerator() { return this; }
	}
}
