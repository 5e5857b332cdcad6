// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.MaxHeight, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>All the height left.</summary>
    public class MaxHeight : Height
    {
        public static readonly MaxHeight Instance = new MaxHeight();
        public override HeightType Type { get { return HeightType.Max; } }
    }
}
