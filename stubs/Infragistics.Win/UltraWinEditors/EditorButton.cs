// Stand-in for Infragistics.Win.UltraWinEditors.EditorButton (Infragistics.Win assembly, not served):
// a push button beside an editor's text; a click raises the editor's EditorButtonClick.
namespace Infragistics.Win.UltraWinEditors
{
    public class EditorButton : EditorButtonBase
    {
        public EditorButton()
        {
        }

        public EditorButton(string key)
        {
            Key = key;
        }

        public string Text { get; set; }
    }
}
