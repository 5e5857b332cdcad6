// Stand-in for the enum Infragistics.Win.GradientAlignment (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum GradientAlignment
    {
        Default,
        Element,
    }
}
