// Stand-in for the Infragistics.Win.UltraWinGrid.FilterComparisionOperator enumeration (Infragistics not served): the operators the iBS code filters with.
namespace Infragistics.Win.UltraWinGrid
{
	public enum FilterComparisionOperator
	{
		Equals,
		Like,
		Contains,
		StartsWith,
	}
}
