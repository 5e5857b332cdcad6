// Stand-in for the Infragistics.Win.UltraWinGrid.UpdateMode enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum UpdateMode
	{
		OnRowChangeOrLostFocus,
		OnCellChangeOrLostFocus,
	}
}
