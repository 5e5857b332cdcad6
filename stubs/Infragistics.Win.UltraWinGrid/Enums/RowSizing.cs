// Stand-in for the Infragistics.Win.UltraWinGrid.RowSizing enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum RowSizing
	{
		AutoFixed,
		AutoFree,
		Fixed,
		Sychronized,
	}
}
