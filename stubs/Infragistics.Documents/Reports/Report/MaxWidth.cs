// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.MaxWidth, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>All the width the parent gives.</summary>
    public class MaxWidth : Width
    {
        public static readonly MaxWidth Instance = new MaxWidth();
        public override WidthType Type { get { return WidthType.Max; } }
    }
}
