// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Inset, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Grid;
using Infragistics.Documents.Reports.Report.Projection;
using Infragistics.Documents.Reports.Report.Table;
using Infragistics.Documents.Reports.Report.Text;
using Infragistics.Documents.Reports.Report.Tree;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>A piece moved in from the left and right, or (without a piece) empty space of a height.</summary>
    internal class Inset : Block
    {
        private readonly Block _inner;
        private readonly float _left, _right, _height;

        internal Inset(Block inner, float left, float right, float height)
        {
            _inner = inner; _left = left; _right = right; _height = height;
            if (inner != null && inner.RepeatAfterBreak != null) RepeatAfterBreak = new Inset(inner.RepeatAfterBreak, left, right, 0);
        }

        private float Inner(float width) { return Math.Max(width - _left - _right, 1f); }

        internal override bool Place(PdfRenderer r, Composition page, bool fresh)
        {
            if (_inner == null) return base.Place(r, page, fresh);
            page.SaveScene();
            page.Scene.Left += _left;
            page.Scene.Width = Inner(page.Scene.Width);
            bool placed = _inner.Place(r, page, fresh);
            page.RestoreScene();
            return placed;
        }

        internal override float MeasureContent(PdfRenderer r, float width) { return _inner == null ? _height : _inner.Measure(r, Inner(width)); }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            if (_inner != null) _inner.Draw(r, x + _left, y, Inner(width), height);
        }
    }
}
