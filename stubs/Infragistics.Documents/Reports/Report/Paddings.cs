// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Paddings, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Inner spacing in points.</summary>
    public class Paddings : Margins
    {
        public Paddings() { }
        public Paddings(float all) : base(all) { }
        public Paddings(float horizontal, float vertical) : base(horizontal, vertical) { }
        public Paddings(float left, float right, float top, float bottom) : base(left, right, top, bottom) { }
    }
}
