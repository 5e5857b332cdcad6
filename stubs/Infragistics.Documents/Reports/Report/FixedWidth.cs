// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.FixedWidth, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>A width in points.</summary>
    public class FixedWidth : Width
    {
        public FixedWidth(float value) { Value = value; }
        public float Value { get; set; }
        public override WidthType Type { get { return WidthType.Fixed; } }
    }
}
