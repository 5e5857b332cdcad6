// Stand-in for the enum Infragistics.Win.TextTrimming (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum TextTrimming
    {
        Default,
        None,
        EllipsisCharacter,
    }
}
