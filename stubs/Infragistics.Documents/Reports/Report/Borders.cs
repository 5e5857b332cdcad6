// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Borders, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>A border line on each side.</summary>
    public class Borders
    {
        public Borders() { }
        public Borders(Pen pen) { Left = pen; Right = pen; Top = pen; Bottom = pen; }
        public Borders(Pen pen, float corner) : this(pen) { }
        public Pen Left { get; set; }
        public Pen Right { get; set; }
        public Pen Top { get; set; }
        public Pen Bottom { get; set; }
    }
}
