// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.RuleBlock, written from its callers in this tree.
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
    /// <summary>A horizontal line across the width.</summary>
    internal class RuleBlock : Block, IRule
    {
        public Pen Pen { get; set; } = Pens.Black;
        internal override float MeasureContent(PdfRenderer r, float width) { return Pen.Width; }
        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            r.Line(Pen, x, y + Pen.Width / 2, x + width, y + Pen.Width / 2);
        }
    }
}
