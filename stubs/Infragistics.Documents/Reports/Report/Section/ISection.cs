// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Section.ISection, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using Infragistics.Documents.Reports.Report.Band;
using Infragistics.Documents.Reports.Report.Text;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Section
{
    /// <summary>A section of a report: its own page size, orientation, margins and numbering.</summary>
    public interface ISection : IContainer
    {
        Report Parent { get; }
        PageSize PageSize { get; set; }
        PageOrientation PageOrientation { get; set; }
        Margins PageMargins { get; set; }
        PageNumbering PageNumbering { get; set; }
        IBand AddBand();
    }
}
