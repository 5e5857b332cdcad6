// Stand-in for Infragistics.Win.UltraWinGrid.CellEnumerator (Infragistics is not served): walks a CellsCollection.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class CellEnumerator : IEnumerator
	{
		private readonly List<UltraGridCell> items;
		private int index = -1;

		internal CellEnumerator(List<UltraGridCell> items) { this.items = items; }

		public UltraGridCell Current { get { return items[index]; } }
		object IEnumerator.Current { get { return Current; } }
		public bool MoveNext() { return ++index < items.Count; }
		public void Reset() { index = -1; }
	}
}
