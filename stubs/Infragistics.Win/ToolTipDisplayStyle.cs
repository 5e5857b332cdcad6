// Stand-in for the enum Infragistics.Win.ToolTipDisplayStyle (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum ToolTipDisplayStyle
    {
        Default,
        Standard,
        BalloonTip,
    }
}
