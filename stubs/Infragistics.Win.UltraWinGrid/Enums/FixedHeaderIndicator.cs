// Stand-in for the Infragistics.Win.UltraWinGrid.FixedHeaderIndicator enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum FixedHeaderIndicator
	{
		Default,
		None,
		Button,
	}
}
