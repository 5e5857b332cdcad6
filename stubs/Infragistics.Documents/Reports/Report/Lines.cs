// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Lines, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The connector lines of a tree node.</summary>
    public class Lines
    {
        public Lines(Pen pen) { Pen = pen; }
        public Pen Pen { get; set; }
    }
}
