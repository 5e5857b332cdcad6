// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Section.PageNumbering, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using Infragistics.Documents.Reports.Report.Band;
using Infragistics.Documents.Reports.Report.Text;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Section
{
    /// <summary>
    /// The page numbers of a section: the Template is written on each page with "[Page #]" and
    /// "[TotalPages]" filled in, placed by Alignment inside the page margins.
    /// </summary>
    public class PageNumbering
    {
        public string Template { get; set; } = "[Page #]";
        public bool SkipFirst { get; set; }
        public int First { get; set; } = 1;
        public ContentAlignment Alignment { get; set; } = new ContentAlignment(RA.Right, RA.Bottom);
        public Style Style { get; set; } = new Style();
        public float OffsetX { get; set; }
        public float OffsetY { get; set; }
    }
}
