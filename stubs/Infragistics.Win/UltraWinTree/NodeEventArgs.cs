// Stand-in for Infragistics.Win.UltraWinTree.NodeEventArgs (Infragistics.Win assembly, not served).
using System;

namespace Infragistics.Win.UltraWinTree
{
    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(UltraTreeNode node)
        {
            TreeNode = node;
        }

        public UltraTreeNode TreeNode { get; private set; }
    }
}
