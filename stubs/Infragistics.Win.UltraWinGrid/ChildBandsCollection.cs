// Stand-in for Infragistics.Win.UltraWinGrid.ChildBandsCollection (Infragistics is not served): the child
// bands of a row, one per child relation of its band.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class ChildBandsCollection : IEnumerable
	{
		private readonly UltraGridRow row;
		private readonly Dictionary<UltraGridBand, UltraGridChildBand> items = new Dictionary<UltraGridBand, UltraGridChildBand>();

		internal ChildBandsCollection(UltraGridRow row) { this.row = row; }

		private List<UltraGridBand> Bands
		{
			get
			{
				var list = new List<UltraGridBand>();
				UltraGridLayout layout = row.Band == null ? null : row.Band.Layout;
				if (layout != null) foreach (UltraGridBand b in layout.Bands) if (b.ParentBand == row.Band) list.Add(b);
				return list;
			}
		}

		public int Count { get { return Bands.Count; } }

		public UltraGridChildBand this[UltraGridBand band]
		{
			get
			{
				UltraGridChildBand cb;
				if (!items.TryGetValue(band, out cb)) items[band] = cb = new UltraGridChildBand(row, band);
				return cb;
			}
		}

		public UltraGridChildBand this[int index] { get { return this[Bands[index]]; } }

		public UltraGridChildBand this[string key]
		{
			get
			{
				foreach (UltraGridBand b in Bands) if (string.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase)) return this[b];
				throw new ArgumentException("Key not found: " + key, "key");
			}
		}

		public IEnumerator GetEnumerator()
		{
			var list = new List<UltraGridChildBand>();
			foreach (UltraGridBand b in Bands) list.Add(this[b]);
			return list.GetEnumerator();
		}
	}
}
