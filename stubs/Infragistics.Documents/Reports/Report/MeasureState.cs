// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.MeasureState, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Where an element is in its resumable measuring.</summary>
    internal enum MeasureState
    {
        Start,
        FreshBreak,
        CheckOffset,
        Create,
        Layout,
        Flush,
        End
    }
}
