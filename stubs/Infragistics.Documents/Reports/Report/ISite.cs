// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.ISite, written from its callers in this tree.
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
    /// <summary>An area whose elements are placed on their own, here one below the other.</summary>
    public interface ISite : IContainer
    {
        Width Width { get; set; }
        Height Height { get; set; }
    }
}
