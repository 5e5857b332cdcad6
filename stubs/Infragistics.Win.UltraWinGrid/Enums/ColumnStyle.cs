// Stand-in for the Infragistics.Win.UltraWinGrid.ColumnStyle enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum ColumnStyle
	{
		Default,
		Button,
		CheckBox,
		DropDownList,
		Edit,
		EditButton,
		EditButtonMemo,
		Hidden,
		Image,
		LongText,
		WrapText,
		EmailLink,
		DropDown,
	}
}
