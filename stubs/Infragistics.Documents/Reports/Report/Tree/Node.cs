// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Tree.Node, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Tree
{
    /// <summary>A node: its caption, then its children indented.</summary>
    internal class Node : INode
    {
        private readonly Caption _caption = new Caption();
        internal readonly List<Node> Children = new List<Node>();

        internal Node(object parent) { Parent = parent; }

        public ICaption Caption { get { return _caption; } }
        public float Indent { get; set; } = 10f;
        public float Interval { get; set; }
        public Lines Lines { get; set; }
        public object Parent { get; }

        internal Report Owner { get { return _caption.Owner; } set { _caption.Owner = value; } }

        public INode AddNode()
        {
            Node node = new Node(this) { Owner = Owner };
            Children.Add(node);
            return node;
        }

        /// <summary>The captions of this node and all below it, each with its indent.</summary>
        internal IEnumerable<Block> Captions(float indent)
        {
            yield return indent > 0 ? new Inset(_caption, indent, 0, 0) : (Block)_caption;
            foreach (Node child in Children)
                foreach (Block c in child.Captions(indent + Indent)) yield return c;
        }

        internal IEnumerable<Block> Pieces(PdfRenderer r, float indent)
        {
            foreach (Block p in _caption.Pieces(r)) yield return indent > 0 ? new Inset(p, indent, 0, 0) : p;
            foreach (Node child in Children)
                foreach (Block p in child.Pieces(r, indent + Indent)) yield return p;
        }
    }
}
