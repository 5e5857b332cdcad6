// Stand-in for the Infragistics.Win.UltraWinGrid.RowScrollAction enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum RowScrollAction
	{
		LineDown,
		LineUp,
	}
}
