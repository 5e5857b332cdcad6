// Stand-in for Infragistics.Documents.Reports.Report.Table.RowPiece (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Table
{
    /// <summary>One row of a table in the page flow, at the table's width, with the header to repeat after a page break.</summary>
    internal class RowPiece : Block
    {
        private readonly TableRowBlock _row;
        private readonly Block _table;
        
        internal RowPiece(TableRowBlock row, Block table, TableRowBlock repeatHeader) { _row = row; _table = table; Repeat = repeatHeader == null ? null : new RowPiece(repeatHeader, table, null); }

        internal override float MeasureContent(PdfRenderer r, float width) { return _row.Measure(r, _table.InnerWidth(width)); }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            float w = _table.InnerWidth(width);
            if (_table.Margins != null) x += _table.Margins.Left;
            if (_table.Paddings != null) x += _table.Paddings.Left;
            _row.Draw(r, x, y, w, height);
        }
    }
}
