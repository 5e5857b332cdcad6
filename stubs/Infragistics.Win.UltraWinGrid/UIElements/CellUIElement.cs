// Stand-in for Infragistics.Win.UltraWinGrid.CellUIElement (Infragistics is not served): the element of a cell.
namespace Infragistics.Win.UltraWinGrid
{
	public class CellUIElement : UIElement
	{
		internal CellUIElement(UIElement parent, UltraGridCell cell) : base(parent, cell) { Cell = cell; }

		public UltraGridCell Cell { get; private set; }
		public UltraGridColumn Column { get { return Cell.Column; } }
	}
}
