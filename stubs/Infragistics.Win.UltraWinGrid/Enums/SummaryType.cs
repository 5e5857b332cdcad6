// Stand-in for the Infragistics.Win.UltraWinGrid.SummaryType enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum SummaryType
	{
		Sum,
		Count,
	}
}
