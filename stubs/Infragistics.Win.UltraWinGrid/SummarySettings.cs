// Stand-in for Infragistics.Win.UltraWinGrid.SummarySettings (Infragistics is not served): a summary (sum) of a
// column over the band's rows that the filters let through.
using System;
using System.Globalization;

namespace Infragistics.Win.UltraWinGrid
{
	public class SummarySettings : Infragistics.Shared.SubObjectBase
	{
		private readonly UltraGridBand band;
		private AppearanceBase appearance;

		internal SummarySettings(UltraGridBand band, string key, SummaryType summaryType, UltraGridColumn sourceColumn)
		{
			this.band = band;
			Key = key;
			SummaryType = summaryType;
			SourceColumn = sourceColumn;
			DisplayFormat = "{0}";
		}

		public string Key { get; private set; }
		public SummaryType SummaryType { get; private set; }
		public UltraGridColumn SourceColumn { get; private set; }
		public string DisplayFormat { get; set; }
		public SummaryPosition SummaryPosition { get; set; }
		public UltraGridColumn SummaryPositionColumn { get; set; }

		public AppearanceBase Appearance
		{
			get { return appearance ?? (appearance = new Appearance()); }
			set { appearance = value; }
		}

		/// <summary>The sum (or count) of the source column over the rows of the grid's band that are not filtered out.</summary>
		public object Value
		{
			get
			{
				decimal sum = 0;
				UltraGridBase grid = band.Grid;
				if (grid == null || SourceColumn == null) return sum;
				foreach (UltraGridRow r in grid.Rows)
				{
					if (r.Band != band || r.IsFilteredOut) continue;
					object v = r.Cells[SourceColumn].Value;
					if (v == null || v is DBNull) continue;
					sum += SummaryType == SummaryType.Count ? 1 : Convert.ToDecimal(v, CultureInfo.CurrentCulture);
				}
				return sum;
			}
		}

		public string DisplayText { get { return string.Format(CultureInfo.CurrentCulture, DisplayFormat ?? "{0}", Value); } }
	}
}
