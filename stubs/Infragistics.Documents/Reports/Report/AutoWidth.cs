// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.AutoWidth, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The width of the content.</summary>
    public class AutoWidth : Width
    {
        public static readonly AutoWidth Instance = new AutoWidth();
        public override WidthType Type { get { return WidthType.Auto; } }
    }
}
