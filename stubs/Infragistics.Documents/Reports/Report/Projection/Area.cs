// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Projection.Area, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Projection
{
    /// <summary>A placed rectangle of a page with its frame; what measuring produces and drawing reads.</summary>
    internal class Area
    {
        public float Left { get; set; }
        public float Top { get; set; }
        public float Width { get; set; }
        public float Height { get; set; }
        public Borders Borders { get; set; }
        public Margins Margins { get; set; }
        public Paddings Paddings { get; set; }
        public Background Background { get; set; }
        public Composition Parent { get; set; }
        /// <summary>Whether the area shows no content.</summary>
        public virtual bool Empty { get { return false; } }
        public virtual void ResetScene() { }

        internal virtual void Draw(PdfRenderer r) { r.DrawFrame(Background, Borders, Left, Top, Width, Height); }
    }
}
