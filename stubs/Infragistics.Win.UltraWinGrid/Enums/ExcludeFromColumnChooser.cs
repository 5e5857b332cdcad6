// Stand-in for the Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum ExcludeFromColumnChooser
	{
		Always,
		True,
	}
}
