// Stand-in for the Infragistics.Win.UltraWinGrid.RowConnectorStyle enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum RowConnectorStyle
	{
		Default,
		Solid,
	}
}
