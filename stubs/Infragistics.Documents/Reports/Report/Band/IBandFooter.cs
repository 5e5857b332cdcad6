// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Band.IBandFooter, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Band
{
    /// <summary>The footer of a band.</summary>
    public interface IBandFooter : IContainer
    {
        bool Repeat { get; set; }
        Height Height { get; set; }
        Background Background { get; set; }
        Borders Borders { get; set; }
    }
}
