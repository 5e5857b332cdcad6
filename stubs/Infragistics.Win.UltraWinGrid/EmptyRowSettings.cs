// Stand-in for Infragistics.Win.UltraWinGrid.EmptyRowSettings (Infragistics is not served): whether empty rows fill the space below the data.
namespace Infragistics.Win.UltraWinGrid
{
	public class EmptyRowSettings
	{
		public bool ShowEmptyRows { get; set; }
	}
}
