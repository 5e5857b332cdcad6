// Stand-in for the Infragistics.Win.UltraWinGrid.HeaderPlacement enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum HeaderPlacement
	{
		FixedOnTop,
		OncePerGroupedRowIsland,
		RepeatOnBreak,
		OncePerRowIsland,
	}
}
