// Stand-in for the Infragistics.Win.UltraWinGrid.HeaderClickAction enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum HeaderClickAction
	{
		Default,
		ExternalSortMulti,
		ExternalSortSingle,
		Select,
		SortMulti,
		SortSingle,
	}
}
