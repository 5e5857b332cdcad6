// Stand-in for Infragistics.Win.UltraWinGrid.SpecialBoxBase (Infragistics is not served): the common settings
// of the boxes around the rows (the group-by box).
namespace Infragistics.Win.UltraWinGrid
{
	public abstract class SpecialBoxBase
	{
		private AppearanceBase appearance;

		public bool Hidden { get; set; }
		public UIElementBorderStyle BorderStyle { get; set; }
		public AppearanceBase Appearance { get { return appearance ?? (appearance = new Appearance()); } set { appearance = value; } }
	}
}
