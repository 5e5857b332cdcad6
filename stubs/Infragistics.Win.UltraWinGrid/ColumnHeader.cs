// Stand-in for Infragistics.Win.UltraWinGrid.ColumnHeader (Infragistics is not served): the header of a column.
namespace Infragistics.Win.UltraWinGrid
{
	public class ColumnHeader : HeaderBase
	{
		private readonly UltraGridColumn column;

		internal ColumnHeader(UltraGridColumn column) { this.column = column; }

		public override UltraGridBand Band { get { return column.Band; } }
		public override UltraGridColumn Column { get { return column; } }
		internal override string DefaultCaption { get { return column.Key; } }

		/// <summary>The place of the column among all columns of its band; setting it moves the column there.</summary>
		public override int VisiblePosition
		{
			get { return column.Band == null ? base.VisiblePosition : column.Band.Columns.PositionOf(column); }
			set
			{
				if (column.Band == null) base.VisiblePosition = value;
				else { column.Band.Columns.MoveTo(column, value); column.Changed(); }
			}
		}
		internal override void Changed() { column.Changed(); }
	}
}
