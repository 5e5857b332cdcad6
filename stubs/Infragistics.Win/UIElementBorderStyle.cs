// Stand-in for the enum Infragistics.Win.UIElementBorderStyle (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum UIElementBorderStyle
    {
        Default,
        None,
        Solid,
        Dotted,
        Dashed,
        Inset,
        Raised,
        Etched,
        RaisedSoft,
        InsetSoft,
        TwoColor,
        Rounded1,
        Rounded1Outset,
        Rounded3,
        Rounded4,
        Rounded4Thick,
        WindowsVista,
        FloatingSolid,
        SolidAutoErase,
    }
}
