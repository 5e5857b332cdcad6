// Stand-in for the Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum RowSelectorHeaderStyle
	{
		Default,
		None,
		ButtonAppearance,
		ColumnChooserButton,
		ColumnChooserButtonFixedSize,
		ColumnChooserButtonWithPrompt,
		ExtendFirstColumn,
		SeparateElement,
		Standard,
		ColumnChooserButtonAndExtender,
		WithColumnChooserAndRowSelectorImage,
		ImageAndText,
	}
}
