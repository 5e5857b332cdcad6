// Stand-in for Infragistics.Win.UltraWinGrid.GroupByBox (Infragistics is not served): the settings of the
// group-by area above the rows (the stand-in shows none).
namespace Infragistics.Win.UltraWinGrid
{
	public class GroupByBox : SpecialBoxBase
	{
		private AppearanceBase bandLabelAppearance, promptAppearance;

		public AppearanceBase BandLabelAppearance { get { return bandLabelAppearance ?? (bandLabelAppearance = new Appearance()); } set { bandLabelAppearance = value; } }
		public AppearanceBase PromptAppearance { get { return promptAppearance ?? (promptAppearance = new Appearance()); } set { promptAppearance = value; } }
	}
}
