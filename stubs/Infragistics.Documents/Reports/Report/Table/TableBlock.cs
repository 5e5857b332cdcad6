// Stand-in for Infragistics.Documents.Reports.Report.Table.TableBlock (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Table
{
    /// <summary>A table: its rows are the places a page may break.</summary>
    internal class TableBlock : Block, ITable
    {
        private TableRowBlock _header;
        internal readonly List<TableRowBlock> Rows = new List<TableRowBlock>();
        public bool KeepSolid { get; set; }

        public ITableHeader Header
        {
            get { return _header ?? (_header = new TableRowBlock()); }
        }

        public ITableRow AddRow()
        {
            TableRowBlock row = new TableRowBlock();
            Rows.Add(row);
            return row;
        }

        private IEnumerable<TableRowBlock> All()
        {
            if (_header != null && _header.Cells.Count > 0) yield return _header;
            foreach (TableRowBlock row in Rows) yield return row;
        }

        internal override float MeasureContent(PdfRenderer r, float width)
        {
            float h = 0;
            foreach (TableRowBlock row in All()) h += row.Measure(r, width);
            return h;
        }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            foreach (TableRowBlock row in All())
            {
                float h = row.Measure(r, width);
                row.Draw(r, x, y, width, h);
                y += h;
            }
        }

        internal override IEnumerable<Block> Pieces(PdfRenderer r)
        {
            if (KeepSolid || Background != null || Borders != null || Height is FixedHeight) { yield return this; yield break; }
            TableRowBlock header = _header != null && _header.Cells.Count > 0 ? _header : null;
            if (header != null) yield return new RowPiece(header, this, null);
            foreach (TableRowBlock row in Rows) yield return new RowPiece(row, this, header != null && header.Repeat ? header : null);
        }
    }
}
