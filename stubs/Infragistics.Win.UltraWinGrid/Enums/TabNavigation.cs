// Stand-in for the Infragistics.Win.UltraWinGrid.TabNavigation enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum TabNavigation
	{
		NextControlOnLastCell,
		NextControl,
	}
}
