// Stand-in for the Infragistics.Win.UltraWinGrid.AutoFitStyle enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum AutoFitStyle
	{
		None,
		ExtendLastColumn,
		ResizeAllColumns,
	}
}
