// Stand-in for the enum Infragistics.Win.ToolTipImage (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum ToolTipImage
    {
        Default,
        None,
        Info,
        Warning,
        Error,
        Exclamation,
    }
}
