// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Bounds, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The least and the most width an element can use.</summary>
    internal class Bounds
    {
        public Bounds(float min, float max) { Min = min; Max = max; }
        public float Min { get; }
        public float Max { get; }
    }
}
