// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Tree.TreeBlock, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Tree
{
    internal class TreeBlock : Block, ITree
    {
        private readonly Node _root;
        internal TreeBlock() { _root = new Node(this); _root.Indent = 0; }
        public INode Root { get { return _root; } }

        internal override Report Owner
        {
            get { return base.Owner; }
            set { base.Owner = value; _root.Owner = value; }
        }

        internal override IEnumerable<Block> Pieces(PdfRenderer r) { return _root.Pieces(r, 0); }

        internal override float MeasureContent(PdfRenderer r, float width)
        {
            float h = 0;
            foreach (Block c in _root.Captions(0)) h += c.Measure(r, width);
            return h;
        }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            foreach (Block c in _root.Captions(0))
            {
                float h = c.Measure(r, width);
                c.Draw(r, x, y, width, h);
                y += h;
            }
        }
    }
}
