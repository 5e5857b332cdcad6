// Stand-in for Infragistics.Win.UltraWinGrid.HeaderUIElement (Infragistics is not served): the element of a column header.
namespace Infragistics.Win.UltraWinGrid
{
	public class HeaderUIElement : UIElement
	{
		internal HeaderUIElement(UIElement parent, HeaderBase header) : base(parent, header) { Header = header; }

		public HeaderBase Header { get; private set; }
	}
}
