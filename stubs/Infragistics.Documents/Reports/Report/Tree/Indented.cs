// Stand-in for Infragistics.Documents.Reports.Report.Tree.Indented (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Tree
{
    /// <summary>A piece of the tree moved right by its depth.</summary>
    internal class Indented : Block
    {
        private readonly Block _inner;
        private readonly float _indent;
        internal Indented(Block inner, float indent) { _inner = inner; _indent = indent; }
        internal override float MeasureContent(PdfRenderer r, float width) { return _inner.Measure(r, Math.Max(width - _indent, 1f)); }
        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height) { _inner.Draw(r, x + _indent, y, Math.Max(width - _indent, 1f), height); }
    }
}
