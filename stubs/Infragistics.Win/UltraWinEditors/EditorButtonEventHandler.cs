// Stand-in for Infragistics.Win.UltraWinEditors.EditorButtonEventHandler (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinEditors
{
    public delegate void EditorButtonEventHandler(object sender, EditorButtonEventArgs e);
}
