// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Constraint, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Limits a computed size.</summary>
    public class Constraint
    {
        public Constraint(float min, float max) { Min = min; Max = max; }
        public float Min { get; set; }
        public float Max { get; set; }
        public float Apply(float value) { return Math.Max(Min, Math.Min(Max, value)); }
    }
}
