// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Table.TableRowPattern, written from its callers in this tree.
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
    /// <summary>Settings given to each new cell of a row.</summary>
    public class TableRowPattern
    {
        public TableCellPattern Cell { get; } = new TableCellPattern();
    }
}
