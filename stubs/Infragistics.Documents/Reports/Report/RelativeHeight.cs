// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.RelativeHeight, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>A height in percent of the space left.</summary>
    public class RelativeHeight : Height
    {
        public RelativeHeight(float value) { Value = value; }
        public float Value { get; set; }
        public Constraint Constraint { get; set; }
        public override HeightType Type { get { return HeightType.Relative; } }
    }
}
