// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Grid.GridBlock, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Grid
{
    /// <summary>The grid laid out as one piece: each cell takes the next free slot of its row.</summary>
    internal class GridBlock : Block, IGrid
    {
        private readonly List<GridColumn> _columns = new List<GridColumn>();
        private readonly List<GridRow> _rows = new List<GridRow>();

        public IGridColumn AddColumn() { GridColumn c = new GridColumn(); _columns.Add(c); return c; }
        public IGridRow AddRow() { GridRow r = new GridRow { Owner = Owner }; _rows.Add(r); return r; }

        private float[] ColumnWidths(float width)
        {
            float[] w = new float[_columns.Count];
            float used = 0;
            int free = 0;
            for (int i = 0; i < w.Length; i++)
            {
                if (_columns[i].Width is FixedWidth) { w[i] = ((FixedWidth)_columns[i].Width).Value; used += w[i]; }
                else if (_columns[i].Width is RelativeWidth) { w[i] = width * ((RelativeWidth)_columns[i].Width).Value / 100f; used += w[i]; }
                else free++;
            }
            for (int i = 0; i < w.Length; i++)
                if (!(_columns[i].Width is FixedWidth) && !(_columns[i].Width is RelativeWidth)) w[i] = Math.Max(width - used, 0) / free;
            return w;
        }

        /// <summary>Places the cells: (cell, row, column) for each, skipping slots taken by spans from above.</summary>
        private List<Tuple<GridCell, int, int>> Place()
        {
            List<Tuple<GridCell, int, int>> placed = new List<Tuple<GridCell, int, int>>();
            HashSet<long> taken = new HashSet<long>();
            for (int ri = 0; ri < _rows.Count; ri++)
            {
                int ci = 0;
                foreach (GridCell cell in _rows[ri].Cells)
                {
                    while (taken.Contains(((long)ri << 32) | (uint)ci)) ci++;
                    placed.Add(Tuple.Create(cell, ri, ci));
                    for (int dr = 0; dr < Math.Max(cell.RowSpan, 1); dr++)
                        for (int dc = 0; dc < Math.Max(cell.ColSpan, 1); dc++)
                            taken.Add(((long)(ri + dr) << 32) | (uint)(ci + dc));
                    ci += Math.Max(cell.ColSpan, 1);
                }
            }
            return placed;
        }

        private float Span(float[] sizes, int start, int count)
        {
            float s = 0;
            for (int i = start; i < Math.Min(start + Math.Max(count, 1), sizes.Length); i++) s += sizes[i];
            return s;
        }

        private static float Offset(float[] sizes, int start)
        {
            float s = 0;
            for (int i = 0; i < Math.Min(start, sizes.Length); i++) s += sizes[i];
            return s;
        }

        private float[] RowHeights(PdfRenderer r, float[] cw, List<Tuple<GridCell, int, int>> placed)
        {
            float[] h = new float[_rows.Count];
            for (int i = 0; i < h.Length; i++)
                if (_rows[i].Height is FixedHeight) h[i] = ((FixedHeight)_rows[i].Height).Value;
            foreach (Tuple<GridCell, int, int> p in placed)
            {
                if (Math.Max(p.Item1.RowSpan, 1) == 1 && !(_rows[p.Item2].Height is FixedHeight))
                    h[p.Item2] = Math.Max(h[p.Item2], p.Item1.Measure(r, Span(cw, p.Item3, p.Item1.ColSpan)));
            }
            return h;
        }

        internal override float MeasureContent(PdfRenderer r, float width)
        {
            float[] rh = RowHeights(r, ColumnWidths(width), Place());
            return Offset(rh, rh.Length);
        }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            float[] cw = ColumnWidths(width);
            List<Tuple<GridCell, int, int>> placed = Place();
            float[] rh = RowHeights(r, cw, placed);
            foreach (Tuple<GridCell, int, int> p in placed)
            {
                p.Item1.Draw(r, x + Offset(cw, p.Item3), y + Offset(rh, p.Item2), Span(cw, p.Item3, p.Item1.ColSpan), Span(rh, p.Item2, p.Item1.RowSpan));
            }
        }
    }
}
