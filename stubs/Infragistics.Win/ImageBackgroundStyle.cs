// Stand-in for the enum Infragistics.Win.ImageBackgroundStyle (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum ImageBackgroundStyle
    {
        Default,
        Stretched,
    }
}
