// Stand-in for the enum Infragistics.Win.VAlign (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum VAlign
    {
        Default,
        Top,
        Middle,
        Bottom,
    }
}
