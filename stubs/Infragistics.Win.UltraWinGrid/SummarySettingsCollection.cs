// Stand-in for Infragistics.Win.UltraWinGrid.SummarySettingsCollection (Infragistics is not served): the summaries of a band.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Holds a band's summaries in the order added; each new one is tied to the band, and a key
	/// finds the first exact match, or null.
	/// </summary>
	public class SummarySettingsCollection : IEnumerable
	{
		private readonly UltraGridBand band;
		private readonly List<SummarySettings> items = new List<SummarySettings>();

		internal SummarySettingsCollection(UltraGridBand band) { this.band = band; }

		public int Count { get { return items.Count; } }
		public SummarySettings this[int index] { get { return items[index]; } }
		public SummarySettings this[string key] { get { return items.Find(s => s.Key == key); } }

		public SummarySettings Add(SummaryType summaryType, UltraGridColumn sourceColumn)
		{
			return Add(null, summaryType, sourceColumn);
		}

		public SummarySettings Add(string key, SummaryType summaryType, UltraGridColumn sourceColumn)
		{
			var s = new SummarySettings(band, key, summaryType, sourceColumn);
			items.Add(s);
			return s;
		}

		public void Clear() { items.Clear(); }

		public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
	}
}
