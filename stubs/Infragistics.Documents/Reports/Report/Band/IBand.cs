// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Band.IBand, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Band
{
    /// <summary>A band: a header, content and a footer; the header may repeat on each page.</summary>
    public interface IBand : IContainer
    {
        IBandHeader Header { get; }
        IBandFooter Footer { get; }
        Width Width { get; set; }
        Height Height { get; set; }
        Margins Margins { get; set; }
        Paddings Paddings { get; set; }
        Background Background { get; set; }
        Borders Borders { get; set; }
    }
}
