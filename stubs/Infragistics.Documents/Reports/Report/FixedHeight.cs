// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.FixedHeight, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>A height in points.</summary>
    public class FixedHeight : Height
    {
        public FixedHeight(float value) { Value = value; }
        public float Value { get; set; }
        public override HeightType Type { get { return HeightType.Fixed; } }
    }
}
