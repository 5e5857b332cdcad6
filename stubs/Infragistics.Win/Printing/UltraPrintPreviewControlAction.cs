// Stand-in for the enum Infragistics.Win.Printing.UltraPrintPreviewControlAction (Infragistics.Win assembly, not served).
namespace Infragistics.Win.Printing
{
    public enum UltraPrintPreviewControlAction
    {
        RepaintPreview,
    }
}
