// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Grid.IGridCell, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Grid
{
    /// <summary>A grid cell; it holds elements.</summary>
    public interface IGridCell : IContainer
    {
        int ColSpan { get; set; }
        int RowSpan { get; set; }
        Width Width { get; set; }
        Height Height { get; set; }
        Margins Margins { get; set; }
        Paddings Paddings { get; set; }
        Background Background { get; set; }
        Borders Borders { get; set; }
        ContentAlignment Alignment { get; set; }
        IGridRow Parent { get; }
        Height GetHeight();
    }
}
