// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridChildBand (Infragistics is not served): the rows of one
// child band under one parent row, read from the parent item's relation.
using System.Collections;

namespace Infragistics.Win.UltraWinGrid
{
	public class UltraGridChildBand
	{
		private readonly UltraGridRow parentRow;
		private readonly UltraGridBand band;
		private RowsCollection rows;

		internal UltraGridChildBand(UltraGridRow parentRow, UltraGridBand band)
		{
			this.parentRow = parentRow;
			this.band = band;
		}

		public UltraGridBand Band { get { return band; } }
		public UltraGridRow ParentRow { get { return parentRow; } }
		public string Key { get { return band.Key; } }

		public RowsCollection Rows
		{
			get
			{
				if (rows == null)
				{
					IList list = null;
					if (band.Relation != null && parentRow.ListObject != null) list = band.Relation.GetValue(parentRow.ListObject) as IList;
					rows = new RowsCollection(band, parentRow, list);
				}
				return rows;
			}
		}
	}
}
