// Stand-in for Infragistics.Win.UltraWinGrid.BandEnumerator (Infragistics is not served): walks a BandsCollection.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class BandEnumerator : IEnumerator
	{
		private readonly List<UltraGridBand> items;
		private int index = -1;

		internal BandEnumerator(List<UltraGridBand> items) { this.items = new List<UltraGridBand>(items); }

		public UltraGridBand Current { get { return items[index]; } }
		object IEnumerator.Current { get { return Current; } }
		public bool MoveNext() { return ++index < items.Count; }
		public void Reset() { index = -1; }
	}
}
