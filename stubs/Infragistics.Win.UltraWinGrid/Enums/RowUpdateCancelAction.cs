// Stand-in for the Infragistics.Win.UltraWinGrid.RowUpdateCancelAction enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum RowUpdateCancelAction
	{
		RetainDataAndActivation,
		DiscardChanges,
	}
}
