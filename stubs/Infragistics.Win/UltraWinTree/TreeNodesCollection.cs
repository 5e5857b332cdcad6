// Stand-in for Infragistics.Win.UltraWinTree.TreeNodesCollection (Infragistics.Win assembly, not served):
// the child nodes of a tree or node, by index or key. Hidden nodes (Visible false) stay in the list but
// are not shown.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    /// <summary>
    /// Keeps every child node in its own list and mirrors only the visible ones into the Windows
    /// Forms TreeNodeCollection. Insert first takes the node from its previous owner, so a node
    /// belongs to one list at a time.
    /// </summary>
    public class TreeNodesCollection : IEnumerable
    {
        private readonly TreeNodeCollection shown;
        private readonly List<UltraTreeNode> all = new List<UltraTreeNode>();

        internal TreeNodesCollection(TreeNodeCollection shown, UltraTreeNode ownerNode)
        {
            this.shown = shown;
            OwnerNode = ownerNode;
        }

        internal UltraTreeNode OwnerNode { get; private set; }

        public int Count { get { return all.Count; } }
        public UltraTreeNode this[int index] { get { return all[index]; } }

        public UltraTreeNode this[string key]
        {
            get { return all.Find(node => string.Equals(node.Key, key, StringComparison.OrdinalIgnoreCase)); }
        }

        public UltraTreeNode Add(UltraTreeNode node)
        {
            Insert(all.Count, node);
            return node;
        }

        public UltraTreeNode Add(string key, string text)
        {
            return Add(new UltraTreeNode(key, text));
        }

        public UltraTreeNode Add(string key)
        {
            return Add(new UltraTreeNode(key, key));
        }

        public void Insert(int index, UltraTreeNode node)
        {
            if (node.Owner != null) node.Owner.Remove(node);
            all.Insert(index, node);
            node.Owner = this;
            Refresh();
            node.ApplyOverride();
        }

        public bool Exists(string key)
        {
            return this[key] != null;
        }

        public int IndexOf(UltraTreeNode node)
        {
            return all.IndexOf(node);
        }

        public void Remove(UltraTreeNode node)
        {
            if (all.Remove(node)) node.Owner = null;
            shown.Remove(node);
        }

        public void Clear()
        {
            foreach (var node in all) node.Owner = null;
            all.Clear();
            shown.Clear();
        }

        /// <summary>Shows the visible nodes, in their order.</summary>
        internal void Refresh()
        {
            int position = 0;
            foreach (var node in all)
            {
                if (!node.Visible)
                {
                    if (node.TreeView != null || node.NodeParent != null) shown.Remove(node);
                    continue;
                }
                // A visible node not already at its position is moved there. For example, [A, B
                // hidden, C] into an empty list gives [A, C].
                if (position >= shown.Count || shown[position] != node)
                {
                    if (node.TreeView != null || node.NodeParent != null) shown.Remove(node);
                    shown.Insert(position, node);
                }
                position++;
            }
        }

        public NodeEnumerator GetEnumerator()
        {
            return new NodeEnumerator(this);
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
