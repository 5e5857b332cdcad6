// Stand-in for the enum Infragistics.Win.TextFlowDirection (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum TextFlowDirection
    {
        Horizontal,
    }
}
