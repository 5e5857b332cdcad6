// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.IGroup, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Grid;
using Infragistics.Documents.Reports.Report.Projection;
using Infragistics.Documents.Reports.Report.Table;
using Infragistics.Documents.Reports.Report.Text;
using Infragistics.Documents.Reports.Report.Tree;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>A group of elements laid out one below the other.</summary>
    public interface IGroup : IContainer
    {
        Width Width { get; set; }
        Height Height { get; set; }
        Background Background { get; set; }
        Borders Borders { get; set; }
        Paddings Paddings { get; set; }
        Margins Margins { get; set; }
    }
}
