// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.ContentAlignment, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Horizontal and vertical alignment of content.</summary>
    public class ContentAlignment
    {
        public ContentAlignment() : this(Alignment.Left, Alignment.Top) { }
        public ContentAlignment(Alignment horizontal, Alignment vertical) { Horizontal = horizontal; Vertical = vertical; }
        public Alignment Horizontal { get; set; }
        public Alignment Vertical { get; set; }
    }
}
