// Stand-in for the enum Infragistics.Win.HAlign (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum HAlign
    {
        Default,
        Left,
        Center,
        Right,
    }
}
