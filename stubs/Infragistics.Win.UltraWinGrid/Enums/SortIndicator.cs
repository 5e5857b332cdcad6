// Stand-in for the Infragistics.Win.UltraWinGrid.SortIndicator enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum SortIndicator
	{
		None,
		Ascending,
		Descending,
		Disabled,
	}
}
