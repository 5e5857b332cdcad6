// Stand-in for the Infragistics.Win.UltraWinGrid.AllowAddNew enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum AllowAddNew
	{
		No,
		FixedAddRowOnBottom,
		FixedAddRowOnTop,
		FixedAddRowWithButtons,
		TemplateOnBottom,
		Yes,
	}
}
