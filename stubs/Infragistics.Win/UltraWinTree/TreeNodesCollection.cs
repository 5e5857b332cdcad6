// Stand-in for Infragistics.Win.UltraWinTree.TreeNodesCollection (Infragistics.Win assembly, not served):
// the child nodes of a tree or node, by index or key.
using System.Collections;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    public class TreeNodesCollection : IEnumerable
    {
        private readonly TreeNodeCollection nodes;

        internal TreeNodesCollection(TreeNodeCollection nodes)
        {
            this.nodes = nodes;
        }

        public int Count { get { return nodes.Count; } }
        public UltraTreeNode this[int index] { get { return (UltraTreeNode)nodes[index]; } }
        public UltraTreeNode this[string key] { get { return (UltraTreeNode)nodes[key]; } }

        public UltraTreeNode Add(UltraTreeNode node)
        {
            nodes.Add(node);
            node.ApplyOverride();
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
            nodes.Insert(index, node);
            node.ApplyOverride();
        }

        public bool Exists(string key)
        {
            return nodes.ContainsKey(key);
        }

        public void Remove(UltraTreeNode node)
        {
            nodes.Remove(node);
        }

        public void Clear()
        {
            nodes.Clear();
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
