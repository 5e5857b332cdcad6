// Stand-in for the enum Infragistics.Win.AutoCompleteMode (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum AutoCompleteMode
    {
        Default,
        Append,
    }
}
