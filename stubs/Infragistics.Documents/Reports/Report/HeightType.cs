// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.HeightType, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The kinds of height.</summary>
    public enum HeightType { Auto, Fixed, Relative, Max }
}
