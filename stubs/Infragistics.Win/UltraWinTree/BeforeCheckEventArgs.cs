// Stand-in for Infragistics.Win.UltraWinTree.BeforeCheckEventArgs (Infragistics.Win assembly, not served):
// NewValue is the state the node is about to take; Cancel keeps the old one.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    public class BeforeCheckEventArgs : CancelableNodeEventArgs
    {
        public BeforeCheckEventArgs(UltraTreeNode node, CheckState newValue) : base(node)
        {
            NewValue = newValue;
        }

        public CheckState NewValue { get; private set; }
    }
}
