// Stand-in for the enum Infragistics.Win.ShowInkButton (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum ShowInkButton
    {
        Default,
        Never,
        Always,
        WhenInkAvailable,
        WhenNeeded,
        Auto,
        On,
        MouseEnter,
        OnTouchDisplay,
        None,
        ActiveRowOnly,
        HiddenEnabled,
        OnActivate,
        OnActiveCellBase,
        OnActiveRowOnly,
        OnAllSelectedRows,
        OnCellActivate,
        OnCellInEdit,
        OnFocus,
        OnFocusForSelection,
        OnMouseEnterEditableRow,
        OnRowActivation,
        OnRowSelectors,
        OnRowSelectorsAndSelectedCell,
        OnScrollbarSeparator,
        OnWindowsTabletPCs,
        OnlyWhenRequired,
        RowEditTemplateUIOnly,
        WhenEnabled,
        WhenSiteOrCellActive,
    }
}
