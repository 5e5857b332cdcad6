// Stand-in for Infragistics.Documents.Reports.Report.Table.TableRowBlock (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Table
{
    /// <summary>A row of cells side by side; fixed widths first, the rest shared evenly.</summary>
    internal class TableRowBlock : Block, ITableRow, ITableHeader
    {
        internal readonly List<TableCellBlock> Cells = new List<TableCellBlock>();
        public bool KeepSolid { get; set; }
        public bool KeepWithNext { get; set; }
        public bool Repeat { get; set; }

        public ITableCell AddCell()
        {
            TableCellBlock cell = new TableCellBlock(this);
            Cells.Add(cell);
            return cell;
        }

        internal float[] CellWidths(float width)
        {
            float[] w = new float[Cells.Count];
            float used = 0;
            int free = 0;
            for (int i = 0; i < Cells.Count; i++)
            {
                if (Cells[i].Width is FixedWidth) { w[i] = ((FixedWidth)Cells[i].Width).Value; used += w[i]; }
                else if (Cells[i].Width is RelativeWidth) { w[i] = width * ((RelativeWidth)Cells[i].Width).Value / 100f; used += w[i]; }
                else free++;
            }
            for (int i = 0; i < Cells.Count; i++)
            {
                if (!(Cells[i].Width is FixedWidth) && !(Cells[i].Width is RelativeWidth)) w[i] = Math.Max(width - used, 0) / free;
            }
            return w;
        }

        internal override float MeasureContent(PdfRenderer r, float width)
        {
            float[] w = CellWidths(width);
            float h = 0;
            for (int i = 0; i < Cells.Count; i++) h = Math.Max(h, Cells[i].Measure(r, w[i]));
            return h;
        }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            float[] w = CellWidths(width);
            for (int i = 0; i < Cells.Count; i++)
            {
                Cells[i].Draw(r, x, y, w[i], height);
                x += w[i];
            }
        }
    }
}
