// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Background, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The fill behind an element: a brush and an optional drawing.</summary>
    public class Background
    {
        public Background(Brush brush) { Brush = brush; }
        public Background(Brush brush, IDrawing drawing) { Brush = brush; Drawing = drawing; }
        public Brush Brush { get; set; }
        public IDrawing Drawing { get; set; }
    }
}
