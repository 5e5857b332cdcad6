// Stand-in for the enum Infragistics.Win.UltraWinTree.SortType (Infragistics.Win assembly, not served).
namespace Infragistics.Win.UltraWinTree
{
    public enum SortType
    {
        Default,
        None,
        Ascending,
    }
}
