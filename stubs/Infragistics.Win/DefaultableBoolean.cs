// Stand-in for the enum Infragistics.Win.DefaultableBoolean (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum DefaultableBoolean
    {
        Default,
        True,
        False,
    }
}
