// Stand-in for the Infragistics.Win.UltraWinGrid.UltraComboStyle enumeration (Infragistics not served): the default DropDown (a box that takes typing) and the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum UltraComboStyle
	{
		DropDown,
		DropDownList,
	}
}
