// Stand-in for the Infragistics.Win.UltraWinGrid.ShowExpansionIndicator enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum ShowExpansionIndicator
	{
		CheckOnDisplay,
		CheckOnExpand,
		Never,
		Always,
	}
}
