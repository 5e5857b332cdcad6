// Stand-in for the Infragistics.Win.UltraWinGrid.SummaryPosition enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum SummaryPosition
	{
		UseSummaryPositionColumn,
		Right,
	}
}
