// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.MeasureMode, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>How an element is measured: Normal may break, the flush modes place whatever is left.</summary>
    internal enum MeasureMode
    {
        Normal,
        Flush,
        MasterFlush
    }
}
