// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.PageSizes, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The standard page sizes, in points.</summary>
    public static class PageSizes
    {
        public static readonly PageSize A3 = new PageSize(842f, 1191f);
        public static readonly PageSize A4 = new PageSize(595f, 842f);
        public static readonly PageSize A5 = new PageSize(420f, 595f);
        public static readonly PageSize Letter = new PageSize(612f, 792f);
        public static readonly PageSize Legal = new PageSize(612f, 1008f);
    }
}
