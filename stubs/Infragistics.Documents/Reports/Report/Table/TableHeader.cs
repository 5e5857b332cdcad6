// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Table.TableHeader, written from its callers in this tree.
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
    /// <summary>The header row of a table, with whether it repeats after a page break.</summary>
    internal class TableHeader : ITableHeader
    {
        internal TableHeader(TableRow row) { Row = row; }
        internal TableRow Row { get; }
        public bool Repeat { get; set; }
        public Height Height { get { return Row.Height; } set { Row.Height = value; } }
        public ITableCell AddCell() { return Row.AddCell(); }
    }
}
