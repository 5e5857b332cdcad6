// Stand-in for the Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum FilterOperatorDefaultValue
	{
		Default,
		Contains,
		Equals,
		StartsWith,
		Match,
	}
}
