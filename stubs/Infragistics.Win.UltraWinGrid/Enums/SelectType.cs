// Stand-in for the Infragistics.Win.UltraWinGrid.SelectType enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum SelectType
	{
		Default,
		None,
		Extended,
		Single,
	}
}
