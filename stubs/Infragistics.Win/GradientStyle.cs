// Stand-in for the enum Infragistics.Win.GradientStyle (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum GradientStyle
    {
        Default,
        None,
        Horizontal,
        Vertical,
        Elliptical,
        ForwardDiagonal,
        VerticalBump,
        GlassTop50,
    }
}
