// Stand-in for the enum Infragistics.Win.UltraWinTree.NodeStyle (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinTree
{
    public enum NodeStyle
    {
        Default,
        CheckBox,
        CheckBoxTriState,
    }
}
