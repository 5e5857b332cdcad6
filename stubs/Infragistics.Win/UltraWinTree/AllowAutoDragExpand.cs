// Stand-in for the enum Infragistics.Win.UltraWinTree.AllowAutoDragExpand (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinTree
{
    public enum AllowAutoDragExpand
    {
        Default,
        None,
        ExpandOnDragHover,
        ExpandOnDragHoverWhenExpansionIndicatorVisible,
    }
}
