// Stand-in for the enum Infragistics.Win.ValueListDisplayStyle (Infragistics.Win assembly, not served).
namespace Infragistics.Win
{
    public enum ValueListDisplayStyle
    {
        Default,
        DisplayText,
        DataValue,
        Picture,
        DisplayTextAndPicture,
    }
}
