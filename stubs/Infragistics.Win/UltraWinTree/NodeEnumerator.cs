// Stand-in for Infragistics.Win.UltraWinTree.NodeEnumerator (Infragistics.Win assembly, not served).
using System.Collections;

namespace Infragistics.Win.UltraWinTree
{
    /// <summary>
    /// Steps through a TreeNodesCollection by index, reading each node from the list as it goes.
    /// </summary>
    public class NodeEnumerator : IEnumerator
    {
        private readonly TreeNodesCollection nodes;
        private int index = -1;

        public NodeEnumerator(TreeNodesCollection nodes)
        {
            this.nodes = nodes;
        }

        public UltraTreeNode Current { get { return nodes[index]; } }
        object IEnumerator.Current { get { return Current; } }

        public bool MoveNext()
        {
            return ++index < nodes.Count;
        }

        public void Reset()
        {
            index = -1;
        }
    }
}
