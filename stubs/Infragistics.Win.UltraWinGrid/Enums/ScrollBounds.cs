// Stand-in for the Infragistics.Win.UltraWinGrid.ScrollBounds enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum ScrollBounds
	{
		Default,
		ScrollToFill,
		ScrollToLastItem,
		ScrollToLastVisible,
	}
}
