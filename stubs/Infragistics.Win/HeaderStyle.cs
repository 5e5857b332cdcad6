// Stand-in for the enum Infragistics.Win.HeaderStyle (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum HeaderStyle
    {
        Default,
        Standard,
        Windows,
        XPThemed,
        WindowsXPCommand,
    }
}
