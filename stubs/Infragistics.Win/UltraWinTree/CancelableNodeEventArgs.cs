// Stand-in for Infragistics.Win.UltraWinTree.CancelableNodeEventArgs (Infragistics.Win assembly, not served).
using System.ComponentModel;

namespace Infragistics.Win.UltraWinTree
{
    /// <summary>
    /// Carries the node a cancelable tree event concerns.
    /// </summary>
    public class CancelableNodeEventArgs : CancelEventArgs
    {
        public CancelableNodeEventArgs(UltraTreeNode node)
        {
            TreeNode = node;
        }

        public UltraTreeNode TreeNode { get; private set; }
    }
}
