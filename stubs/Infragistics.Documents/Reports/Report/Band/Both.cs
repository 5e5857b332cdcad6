// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Band.Both, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Band
{
    /// <summary>Two pieces placed one after the other at the top of a new page.</summary>
    internal class Both : Block
    {
        private readonly Block _first, _second;
        internal Both(Block first, Block second) { _first = first; _second = second; }
        internal override float MeasureContent(PdfRenderer r, float width) { return 0; }
        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height) { }

        internal override bool Place(PdfRenderer r, Infragistics.Documents.Reports.Report.Projection.Composition page, bool fresh)
        {
            _first.Place(r, page, true);
            return _second.Place(r, page, true);
        }
    }
}
