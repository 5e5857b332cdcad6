// Stand-in for the Infragistics.Win.UltraWinGrid.InvalidValueBehavior enumeration (Infragistics not served): the values the iBS code names.
namespace Infragistics.Win.UltraWinGrid
{
	public enum InvalidValueBehavior
	{
		RestoreOriginalValue,
		RevertValue,
		RevertValueAndRetainFocus,
		RevertValueAndRetainSelection,
		RetainValueAndFocus,
		RetainInEditAndRestoreOnCancel,
	}
}
