// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Margins, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Left, top, right and bottom spacing in points.</summary>
    public class Margins
    {
        public Margins() { }
        public Margins(float all) : this(all, all, all, all) { }
        public Margins(float horizontal, float vertical) : this(horizontal, horizontal, vertical, vertical) { }
        public Margins(float left, float right, float top, float bottom) { Left = left; Right = right; Top = top; Bottom = bottom; }
        public float Left { get; set; }
        public float Right { get; set; }
        public float Top { get; set; }
        public float Bottom { get; set; }
    }
}
