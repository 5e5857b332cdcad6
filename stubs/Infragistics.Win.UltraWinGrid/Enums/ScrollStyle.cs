// Stand-in for the Infragistics.Win.UltraWinGrid.ScrollStyle enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum ScrollStyle
	{
		Immediate,
	}
}
