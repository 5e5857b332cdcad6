// Stand-in for the enum Infragistics.Win.Alpha (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum Alpha
    {
        Default,
        Opaque,
        Transparent,
        UseAlphaLevel,
    }
}
