// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Grid.IGrid, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Grid
{
    /// <summary>A grid: columns, and rows of cells that may span several columns and rows.</summary>
    public interface IGrid
    {
        Width Width { get; set; }
        Height Height { get; set; }
        Margins Margins { get; set; }
        Paddings Paddings { get; set; }
        Background Background { get; set; }
        Borders Borders { get; set; }
        IGridColumn AddColumn();
        IGridRow AddRow();
    }
}
