// Stand-in for the Infragistics.Win.UltraWinGrid.UltraComboStyle enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum UltraComboStyle
	{
		DropDownList,
	}
}
