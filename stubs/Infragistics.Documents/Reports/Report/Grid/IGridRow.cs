// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Grid.IGridRow, written from its callers in this tree.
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
