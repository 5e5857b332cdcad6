// Stand-in for Infragistics.Win.UltraWinEditors.UltraWinEditorMaskedControlBase (Infragistics.Win assembly,
// not served): the base of the editors that take input through a mask (UltraNumericEditor).
namespace Infragistics.Win.UltraWinEditors
{
    public abstract class UltraWinEditorMaskedControlBase : EditorButtonControlBase
    {
    }
}
