// Stand-in for the Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum RowSelectorNumberStyle
	{
		None,
		Custom,
		DataRowIndex,
		ListIndex,
		PositionNumbers,
		RowIndex,
		RowNumber,
		RowNumbers,
		SequenceNumbers,
		VisibleIndex,
	}
}
