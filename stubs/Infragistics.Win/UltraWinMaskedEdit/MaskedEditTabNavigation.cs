// Stand-in for the enum Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinMaskedEdit
{
    public enum MaskedEditTabNavigation
    {
        NextControl,
        NextSection,
    }
}
