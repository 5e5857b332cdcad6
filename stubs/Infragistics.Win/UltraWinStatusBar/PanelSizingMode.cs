// Stand-in for the enum Infragistics.Win.UltraWinStatusBar.PanelSizingMode (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinStatusBar
{
    public enum PanelSizingMode
    {
        Fixed,
        Spring,
    }
}
