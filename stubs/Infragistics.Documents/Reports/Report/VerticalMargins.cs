// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.VerticalMargins, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Top and bottom spacing in points.</summary>
    public class VerticalMargins
    {
        public VerticalMargins() { }
        public VerticalMargins(float top, float bottom) { Top = top; Bottom = bottom; }
        public float Top { get; set; }
        public float Bottom { get; set; }
    }
}
