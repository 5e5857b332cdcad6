// Stand-in for the Infragistics.Win.UltraWinGrid.FilterOperandStyle enumeration (Infragistics not served): the iBS code sets it by number only.
namespace Infragistics.Win.UltraWinGrid
{
	public enum FilterOperandStyle
	{
	}
}
