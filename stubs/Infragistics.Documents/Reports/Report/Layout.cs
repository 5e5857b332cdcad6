// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Layout, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The direction content is stacked in.</summary>
    internal enum Layout
    {
        Vertical,
        Horizontal
    }
}
