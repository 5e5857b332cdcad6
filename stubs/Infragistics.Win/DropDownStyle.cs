// Stand-in for the enum Infragistics.Win.DropDownStyle (Infragistics.Win assembly, not served).
namespace Infragistics.Win
{
    public enum DropDownStyle
    {
        Default,
        DropDown,
        DropDownList,
    }
}
