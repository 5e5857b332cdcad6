// Stand-in for the Infragistics.Win.UltraWinGrid.RowFilterMode enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum RowFilterMode
	{
		AllRowsInBand,
	}
}
