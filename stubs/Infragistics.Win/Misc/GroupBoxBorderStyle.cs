// Stand-in for the enum Infragistics.Win.Misc.GroupBoxBorderStyle (Infragistics.Win assembly, not served).
namespace Infragistics.Win.Misc
{
    public enum GroupBoxBorderStyle
    {
        Default,
        None,
        Rectangular,
        RectangularSolid,
        RectangularDoubleInset,
        RectangleRounded,
        Rounded2,
        etchedSolid,
        Office2007SystemDialog,
    }
}
