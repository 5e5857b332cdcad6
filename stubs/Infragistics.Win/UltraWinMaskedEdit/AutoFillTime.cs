// Stand-in for the enum Infragistics.Win.UltraWinMaskedEdit.AutoFillTime (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinMaskedEdit
{
    public enum AutoFillTime
    {
        None,
        Minutes,
        CurrentTime,
    }
}
