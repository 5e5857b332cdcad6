// Stand-in for Infragistics.Documents.Reports.Report.Table.TableCellBlock (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Table
{
    /// <summary>A cell: a container with its alignment and row.</summary>
    internal class TableCellBlock : ContainerBlock, ITableCell
    {
        internal TableCellBlock(ITableRow parent) { Parent = parent; }
        public ContentAlignment Alignment { get; set; }
        public ITableRow Parent { get; }
        public Height GetHeight() { return Height; }
        internal override IEnumerable<Block> Pieces(PdfRenderer r) { yield return this; }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            float h = MeasureContent(r, width);
            if (Alignment != null && (Alignment.Vertical == RA.Middle || Alignment.Vertical == RA.Center)) y += Math.Max(0, (height - h) / 2);
            else if (Alignment != null && (Alignment.Vertical == RA.Bottom || Alignment.Vertical == RA.Far || Alignment.Vertical == RA.End)) y += Math.Max(0, height - h);
            base.DrawContent(r, x, y, width, height);
        }
    }
}
