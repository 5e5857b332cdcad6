// Stand-in for the enum Infragistics.Win.UIElementButtonStyle (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum UIElementButtonStyle
    {
        Default,
        ButtonSoft,
        Flat,
        FlatBorderless,
        WindowsVistaButton,
        Office2007ButtonSeparatedLeft,
    }
}
