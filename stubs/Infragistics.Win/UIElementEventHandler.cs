// Stand-in for Infragistics.Win.UIElementEventHandler (Infragistics.Win assembly, not served).
namespace Infragistics.Win
{
    public delegate void UIElementEventHandler(object sender, UIElementEventArgs e);
}
