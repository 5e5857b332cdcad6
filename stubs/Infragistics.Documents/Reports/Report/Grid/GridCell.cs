// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Grid.GridCell, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Grid
{
    internal class GridCell : ContainerBlock, IGridCell
    {
        internal GridCell(IGridRow parent) { Parent = parent; }
        public int ColSpan { get; set; } = 1;
        public int RowSpan { get; set; } = 1;
        public ContentAlignment Alignment { get; set; }
        public IGridRow Parent { get; }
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
