// Stand-in for the enum Infragistics.Win.UltraWinMaskedEdit.AutoFillDate (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinMaskedEdit
{
    public enum AutoFillDate
    {
        None,
        Disabled,
        CurrentDate,
        Month,
        MonthAndYear,
        Year,
    }
}
