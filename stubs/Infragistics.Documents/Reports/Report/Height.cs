// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Height, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The height of an element.</summary>
    public abstract class Height
    {
        public abstract HeightType Type { get; }
    }
}
