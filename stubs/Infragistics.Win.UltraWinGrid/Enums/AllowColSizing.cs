// Stand-in for the Infragistics.Win.UltraWinGrid.AllowColSizing enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum AllowColSizing
	{
		Free,
		Synchronized,
	}
}
