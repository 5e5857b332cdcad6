// Stand-in for Infragistics.Win.UltraWinEditors.UltraTextEditor (Infragistics.Win assembly, not served):
// a text field (a TextBox) with optional editor buttons.
namespace Infragistics.Win.UltraWinEditors
{
    public class UltraTextEditor : TextEditorControlBase
    {
    }
}
