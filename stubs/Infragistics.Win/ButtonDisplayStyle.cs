// Stand-in for the enum Infragistics.Win.ButtonDisplayStyle (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum ButtonDisplayStyle
    {
        Always,
        Never,
        OnMouseEnter,
    }
}
