// Stand-in for the enum Infragistics.Win.UltraWinEditors.NumericType (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinEditors
{
    public enum NumericType
    {
        Integer,
        Double,
        Decimal,
    }
}
