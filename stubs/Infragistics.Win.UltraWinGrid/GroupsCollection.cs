// Stand-in for Infragistics.Win.UltraWinGrid.GroupsCollection (Infragistics is not served): the column groups of a band.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class GroupsCollection : IEnumerable
	{
		private readonly UltraGridBand band;
		private readonly List<UltraGridGroup> items = new List<UltraGridGroup>();

		internal GroupsCollection(UltraGridBand band) { this.band = band; }

		public int Count { get { return items.Count; } }
		public UltraGridGroup this[int index] { get { return items[index]; } }

		public UltraGridGroup this[string key]
		{
			get
			{
				UltraGridGroup g = items.Find(x => string.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase));
				if (g == null) throw new ArgumentException("Key not found: " + key, "key");
				return g;
			}
		}

		public UltraGridGroup Add(string key)
		{
			var g = new UltraGridGroup(band, key);
			items.Add(g);
			return g;
		}

		public UltraGridGroup Add(string key, string caption)
		{
			UltraGridGroup g = Add(key);
			g.Header.Caption = caption;
			return g;
		}

		public void Clear()
		{
			items.Clear();
			foreach (UltraGridColumn c in band.Columns) c.Group = null;
		}

		public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
	}
}
