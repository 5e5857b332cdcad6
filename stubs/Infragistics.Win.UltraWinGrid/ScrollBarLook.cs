// Stand-in for Infragistics.Win.UltraWinScrollBar.ScrollBarLook (Infragistics is not served): the look of a
// grid's scroll bars (DisplayLayout.ScrollBarLook), kept here since only the grid hands it out.
namespace Infragistics.Win.UltraWinScrollBar
{
	public class ScrollBarLook
	{
		private AppearanceBase appearance;

		public AppearanceBase Appearance
		{
			get { return appearance ?? (appearance = new Appearance()); }
			set { appearance = value; }
		}
	}
}
