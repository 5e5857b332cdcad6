// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.PageMargins, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Page margins in points.</summary>
    public class PageMargins
    {
        public PageMargins(float left, float top, float right, float bottom) { Left = left; Top = top; Right = right; Bottom = bottom; }
        public float Left { get; set; }
        public float Top { get; set; }
        public float Right { get; set; }
        public float Bottom { get; set; }
        public static readonly PageMargins Narrow = new PageMargins(36f, 36f, 36f, 36f);
        public static readonly PageMargins Normal = new PageMargins(72f, 72f, 72f, 72f);
        public static readonly PageMargins Wide = new PageMargins(144f, 72f, 144f, 72f);
    }
}
