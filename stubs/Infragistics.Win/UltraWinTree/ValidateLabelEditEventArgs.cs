// Stand-in for Infragistics.Win.UltraWinTree.ValidateLabelEditEventArgs (Infragistics.Win assembly, not
// served): the text typed as a node's new label; Cancel rejects it, StayInEditMode keeps editing.
namespace Infragistics.Win.UltraWinTree
{
    public class ValidateLabelEditEventArgs : CancelableNodeEventArgs
    {
        public ValidateLabelEditEventArgs(UltraTreeNode node, string labelEditText) : base(node)
        {
            LabelEditText = labelEditText;
        }

        public string LabelEditText { get; set; }
        public bool StayInEditMode { get; set; }
    }
}
