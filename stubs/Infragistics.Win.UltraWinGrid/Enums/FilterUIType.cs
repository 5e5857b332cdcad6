// Stand-in for the Infragistics.Win.UltraWinGrid.FilterUIType enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum FilterUIType
	{
		Default,
		FilterRow,
	}
}
