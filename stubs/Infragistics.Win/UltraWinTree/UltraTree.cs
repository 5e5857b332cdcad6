// Stand-in for Infragistics.Win.UltraWinTree.UltraTree (Infragistics.Win assembly, not served): a tree
// (a TreeView) of UltraTreeNodes. Selecting a node activates it (AfterActivate); checking, expanding and
// label editing raise the tree's own events with its node.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    /// <summary>
    /// Check boxes come from the TreeView and have two states, so NodeStyle.CheckBoxTriState and
    /// the BeforeCheck NewValue never give Indeterminate here, unlike Infragistics, where tri-state
    /// nodes can take it.
    /// </summary>
    public class UltraTree : TreeView, System.ComponentModel.ISupportInitialize
    {
        private TreeNodesCollection nodes;
        private Override treeOverride;

        public UltraTree()
        {
            HideSelection = false;
        }

        public new event EventHandler<NodeEventArgs> AfterCheck;
        public new event EventHandler<BeforeCheckEventArgs> BeforeCheck;
        public new event EventHandler<CancelableNodeEventArgs> BeforeExpand;
        public event EventHandler<NodeEventArgs> AfterActivate;
        public event EventHandler<ValidateLabelEditEventArgs> ValidateLabelEdit;

        public new TreeNodesCollection Nodes
        {
            get { return nodes ?? (nodes = new TreeNodesCollection(base.Nodes, null)); }
        }

        public UltraTreeNode ActiveNode
        {
            get { return SelectedNode as UltraTreeNode; }
            set { SelectedNode = value; }
        }

        public Override Override
        {
            get
            {
                if (treeOverride == null)
                {
                    treeOverride = new Override();
                    treeOverride.Changed += (s, e) => ApplyOverride();
                }
                return treeOverride;
            }
            set
            {
                treeOverride = value;
                if (value != null) value.Changed += (s, e) => ApplyOverride();
                ApplyOverride();
            }
        }

        public UltraTreeNode GetNodeFromPoint(Point point)
        {
            return GetNodeAt(point) as UltraTreeNode;
        }

        public UltraTreeNode GetNodeFromPoint(int x, int y)
        {
            return GetNodeAt(x, y) as UltraTreeNode;
        }

        internal int ImageIndexOf(Image image)
        {
            if (ImageList == null)
                ImageList = new ImageList { ColorDepth = ColorDepth.Depth32Bit };
            int index = ImageList.Images.IndexOfKey(image.GetHashCode().ToString());
            if (index >= 0) return index;
            ImageList.Images.Add(image.GetHashCode().ToString(), image);
            return ImageList.Images.Count - 1;
        }

        private void ApplyOverride()
        {
            if (treeOverride == null) return;
            CheckBoxes = treeOverride.NodeStyle == NodeStyle.CheckBox || treeOverride.NodeStyle == NodeStyle.CheckBoxTriState;
            if (treeOverride.LabelEdit != DefaultableBoolean.Default)
                LabelEdit = treeOverride.LabelEdit == DefaultableBoolean.True;
            if (treeOverride.Sort != SortType.Default)
                Sorted = treeOverride.Sort == SortType.Ascending;
            // Of the tree-wide NodeAppearance only the fore colour is applied here; Infragistics
            // also applies the rest of the appearance, such as back colour, font and image.
            var appearance = treeOverride.NodeAppearance;
            if (!appearance.ForeColor.IsEmpty) ForeColor = appearance.ForeColor;
        }

        protected override void OnAfterCheck(TreeViewEventArgs e)
        {
            base.OnAfterCheck(e);
            AfterCheck?.Invoke(this, new NodeEventArgs(e.Node as UltraTreeNode));
        }

        protected override void OnBeforeCheck(TreeViewCancelEventArgs e)
        {
            base.OnBeforeCheck(e);
            var args = new BeforeCheckEventArgs(e.Node as UltraTreeNode, e.Node.Checked ? CheckState.Unchecked : CheckState.Checked);
            BeforeCheck?.Invoke(this, args);
            e.Cancel |= args.Cancel;
        }

        protected override void OnBeforeExpand(TreeViewCancelEventArgs e)
        {
            base.OnBeforeExpand(e);
            var args = new CancelableNodeEventArgs(e.Node as UltraTreeNode);
            BeforeExpand?.Invoke(this, args);
            e.Cancel |= args.Cancel;
        }

        protected override void OnAfterSelect(TreeViewEventArgs e)
        {
            base.OnAfterSelect(e);
            AfterActivate?.Invoke(this, new NodeEventArgs(e.Node as UltraTreeNode));
        }

        protected override void OnAfterLabelEdit(NodeLabelEditEventArgs e)
        {
            base.OnAfterLabelEdit(e);
            if (e.Label == null) return;
            var args = new ValidateLabelEditEventArgs(e.Node as UltraTreeNode, e.Label);
            ValidateLabelEdit?.Invoke(this, args);
            if (args.Cancel)
            {
                e.CancelEdit = true;
                if (args.StayInEditMode) BeginInvoke(new Action(e.Node.BeginEdit));
            }
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }
    }
}
