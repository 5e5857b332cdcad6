// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Table.Table, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report;
using Infragistics.Documents.Reports.Report.Grid;
using Infragistics.Documents.Reports.Report.Projection;
using Infragistics.Documents.Reports.Report.Text;
using Infragistics.Documents.Reports.Report.Tree;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Table
{
    /// <summary>
    /// A table: its rows measure themselves (TableRow) into the region of the page, breaking
    /// to the next page between rows, with the header row again at the top where it repeats.
    /// </summary>
    internal class Table : Block, ITable
    {
        private TableHeader _header;
        internal readonly TableRowCollection Rows = new TableRowCollection();

        public bool KeepSolid { get; set; }
        public TablePattern Pattern { get; set; }

        public ITableHeader Header
        {
            get
            {
                if (_header == null)
                {
                    TableRow row = new TableRow(Owner, this);
                    row.InitializeParent(this);
                    _header = new TableHeader(row);
                }
                return _header;
            }
        }

        public ITableRow AddRow()
        {
            TableRow row = new TableRow(Owner, this);
            row.InitializeParent(this);
            Rows.Add(row);
            return row;
        }

        private IEnumerable<TableRow> All()
        {
            if (_header != null && _header.Row.Cells.Count > 0) yield return _header.Row;
            foreach (TableRow row in Rows) yield return row;
        }

        /// <summary>Lays all rows out in a region of unlimited height at the given place.</summary>
        private Composition LayOut(PdfRenderer r, float x, float y, float width)
        {
            Composition region = new Composition { Left = x, Top = y, Width = width, Height = float.MaxValue / 4 };
            region.ResetScene();
            foreach (TableRow row in All())
            {
                row.Reset();
                row.Measure(region, r, MeasureMode.Normal);
            }
            return region;
        }

        internal override float MeasureContent(PdfRenderer r, float width) { return LayOut(r, 0, 0, width).ActiveHeight; }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            foreach (Area a in LayOut(r, x, y, width).Content) a.Draw(r);
        }

        internal override IEnumerable<Block> Pieces(PdfRenderer r)
        {
            if (KeepSolid || Background != null || Borders != null || Height is FixedHeight) { yield return this; yield break; }
            TableRow header = _header != null && _header.Row.Cells.Count > 0 ? _header.Row : null;
            if (header != null)
            {
                header.Reset();
                yield return new RowStep(header, this, null);
            }
            foreach (TableRow row in Rows)
            {
                row.Reset();
                yield return new RowStep(row, this, header != null && _header.Repeat ? new RowStep(header, this, null) { ResetFirst = true } : null);
            }
        }
    }
}
