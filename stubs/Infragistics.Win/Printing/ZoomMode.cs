// Stand-in for the enum Infragistics.Win.Printing.ZoomMode (Infragistics.Win assembly, not served).
namespace Infragistics.Win.Printing
{
    public enum ZoomMode
    {
        Standard,
        WholePage,
        PageWidth,
        MarginsWidth,
    }
}
