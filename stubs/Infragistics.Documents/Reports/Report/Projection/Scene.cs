// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Projection.Scene, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Projection
{
    /// <summary>The free rectangle of a composition, in points on the page.</summary>
    internal class Scene
    {
        public float Left { get; set; }
        public float Top { get; set; }
        public float Width { get; set; }
        public float Height { get; set; }
        internal Scene Copy() { return (Scene)MemberwiseClone(); }
    }
}
