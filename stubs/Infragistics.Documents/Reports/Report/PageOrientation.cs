// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.PageOrientation, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The orientation of a page.</summary>
    public enum PageOrientation
    {
        Portrait,
        Landscape,
        Default
    }
}
