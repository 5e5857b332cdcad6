// Stand-in for Infragistics.Win.UltraWinGrid.RowSelectorHeaderUIElement (Infragistics is not served): the element
// above the row selectors, left of the column headers.
namespace Infragistics.Win.UltraWinGrid
{
	public class RowSelectorHeaderUIElement : UIElement
	{
		internal RowSelectorHeaderUIElement(UIElement parent) : base(parent) { }
	}
}
