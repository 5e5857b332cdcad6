// Stand-in for Infragistics.Documents.Reports.Report.Layout (Infragistics is not served by any registry), written from its callers in this tree.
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
