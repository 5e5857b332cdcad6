// Stand-in for the enum Infragistics.Win.UltraWinStatusBar.PanelStyle (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinStatusBar
{
    public enum PanelStyle
    {
        Text,
        DateTime,
    }
}
