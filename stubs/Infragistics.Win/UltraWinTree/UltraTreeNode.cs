// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNode (Infragistics.Win assembly, not served): a node
// of an UltraTree (a TreeNode) with a Key, its child Nodes and its own Override (look, label editing).
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    /// <summary>
    /// A hidden node leaves the TreeView here, so while it is hidden its Control is null and
    /// IsRootLevelNode is true; in Infragistics a hidden node stays in its tree.
    /// </summary>
    public class UltraTreeNode : TreeNode
    {
        private TreeNodesCollection nodes;
        private Override nodeOverride;
        private bool visible = true;

        public UltraTreeNode()
        {
        }

        public UltraTreeNode(string key, string text) : base(text)
        {
            Key = key;
        }

        public string Key
        {
            get { return Name; }
            set { Name = value; }
        }

        public new TreeNodesCollection Nodes
        {
            get { return nodes ?? (nodes = new TreeNodesCollection(base.Nodes, this)); }
        }

        /// <summary>The list holding this node (also while it is hidden).</summary>
        internal TreeNodesCollection Owner { get; set; }

        internal TreeNode NodeParent { get { return base.Parent; } }

        public new UltraTreeNode Parent
        {
            get { return Owner != null ? Owner.OwnerNode : base.Parent as UltraTreeNode; }
        }

        public new int Index
        {
            get { return Owner != null ? Owner.IndexOf(this) : base.Index; }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; Owner?.Refresh(); }
        }

        public bool Selected
        {
            get { return IsSelected; }
            set { if (value && TreeView != null) TreeView.SelectedNode = this; }
        }

        public new void Remove()
        {
            if (Owner != null) Owner.Remove(this);
            else base.Remove();
        }

        public void CollapseAll()
        {
            Collapse(false);
        }

        public UltraTree Control
        {
            get { return TreeView as UltraTree; }
        }

        public bool HasNodes { get { return base.Nodes.Count > 0; } }
        public bool IsRootLevelNode { get { return base.Parent == null; } }

        public bool Expanded
        {
            get { return IsExpanded; }
            set { if (value) Expand(); else Collapse(); }
        }

        public CheckState CheckedState
        {
            get { return Checked ? CheckState.Checked : CheckState.Unchecked; }
            // Indeterminate counts as checked and is never returned here, unlike Infragistics.
            set { Checked = value != CheckState.Unchecked; }
        }

        public Override Override
        {
            get
            {
                if (nodeOverride == null)
                {
                    nodeOverride = new Override();
                    nodeOverride.Changed += (s, e) => ApplyOverride();
                }
                return nodeOverride;
            }
        }

        /// <summary>Shows the node's appearance: colour, font and image.</summary>
        internal void ApplyOverride()
        {
            if (nodeOverride == null) return;
            var appearance = nodeOverride.NodeAppearance;
            ForeColor = appearance.ForeColor;
            BackColor = appearance.BackColor;
            var tree = Control;
            Font baseFont = NodeFont ?? (tree != null ? tree.Font : System.Windows.Forms.Control.DefaultFont);
            NodeFont = appearance.MakeFont(baseFont);
            var image = appearance.Image as Image;
            if (image != null && tree != null)
                ImageIndex = SelectedImageIndex = tree.ImageIndexOf(image);
            // A node's LabelEdit True turns on editing for the whole tree here; Infragistics
            // allows it per node.
            if (tree != null && nodeOverride.LabelEdit == DefaultableBoolean.True)
                tree.LabelEdit = true;
        }
    }
}
