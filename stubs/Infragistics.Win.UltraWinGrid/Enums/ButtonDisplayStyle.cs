// Stand-in for the Infragistics.Win.UltraWinGrid.ButtonDisplayStyle enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum ButtonDisplayStyle
	{
		Always,
		OnMouseEnter,
	}
}
