// Stand-in for the Infragistics.Win.UltraWinGrid.Scrollbars enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum Scrollbars
	{
		Vertical,
		Horizontal,
	}
}
