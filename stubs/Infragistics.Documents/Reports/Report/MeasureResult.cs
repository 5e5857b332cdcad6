// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.MeasureResult, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The outcome of measuring: placed, to go to the next region whole, or placed in part.</summary>
    internal enum MeasureResult
    {
        Ok,
        BreakBefore,
        ContentBreak
    }
}
