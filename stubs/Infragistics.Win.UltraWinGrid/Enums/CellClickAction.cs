// Stand-in for the Infragistics.Win.UltraWinGrid.CellClickAction enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum CellClickAction
	{
		Default,
		CellSelect,
		Edit,
		EditAndSelectText,
		RowSelect,
		SelectCell,
	}
}
