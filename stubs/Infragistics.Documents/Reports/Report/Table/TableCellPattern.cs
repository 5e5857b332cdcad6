// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Table.TableCellPattern, written from its callers in this tree.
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
    /// <summary>The cell settings of a pattern; those that are set are copied to a cell.</summary>
    public class TableCellPattern
    {
        public Width Width { get; set; }
        public Margins Margins { get; set; }
        public Paddings Paddings { get; set; }
        public Background Background { get; set; }
        public Borders Borders { get; set; }
        public ContentAlignment Alignment { get; set; }

        public void Apply(ITableCell cell)
        {
            if (Width != null) cell.Width = Width;
            if (Margins != null) cell.Margins = Margins;
            if (Paddings != null) cell.Paddings = Paddings;
            if (Background != null) cell.Background = Background;
            if (Borders != null) cell.Borders = Borders;
            if (Alignment != null) cell.Alignment = Alignment;
        }
    }
}
