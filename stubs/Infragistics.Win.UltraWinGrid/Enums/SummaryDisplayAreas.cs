// Stand-in for the Infragistics.Win.UltraWinGrid.SummaryDisplayAreas enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum SummaryDisplayAreas
	{
		Bottom,
		BottomFixed,
		TopFixed,
		GroupByRowsFooter,
	}
}
