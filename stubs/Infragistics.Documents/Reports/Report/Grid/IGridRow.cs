// Stand-in for Infragistics.Documents.Reports.Report.Grid.IGridRow (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Grid
{
    /// <summary>A grid row.</summary>
    public interface IGridRow
    {
        Height Height { get; set; }
        IGridCell AddCell();
    }
}
