// Stand-in for the enum Infragistics.Win.UltraWinMaskedEdit.MaskMode (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinMaskedEdit
{
    public enum MaskMode
    {
        Raw,
    }
}
