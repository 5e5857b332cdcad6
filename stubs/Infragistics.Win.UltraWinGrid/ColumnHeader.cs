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
		internal override void Changed() { column.Changed(); }
	}
}
