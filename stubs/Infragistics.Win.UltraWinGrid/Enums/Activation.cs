// Stand-in for the Infragistics.Win.UltraWinGrid.Activation enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum Activation
	{
		AllowEdit,
		ActivateOnly,
		NoEdit,
		Disabled,
		ActivateNoEdit,
	}
}
