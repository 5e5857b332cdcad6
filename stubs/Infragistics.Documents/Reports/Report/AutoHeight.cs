// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.AutoHeight, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The height of the content.</summary>
    public class AutoHeight : Height
    {
        public static readonly AutoHeight Instance = new AutoHeight();
        public override HeightType Type { get { return HeightType.Auto; } }
    }
}
