// Stand-in for the Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum RowLayoutCellNavigation
	{
		Default,
		None,
		AcrossRows,
		Adjacent,
		AllCells,
		ByRow,
		Cell,
		CellOnly,
		Field,
		NextCell,
		NextVisible,
		SpatiallyWithinGroup,
		ToVisuallyAdjacentCell,
		Visible,
		StayInBand,
		Row,
		OnlyInColumns,
		GoToFirst,
		NextVisibleCellInScrollDirection,
		NextRowCell,
		ExitEditMode,
		BeginArea,
		Band,
	}
}
