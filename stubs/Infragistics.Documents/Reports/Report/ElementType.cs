// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.ElementType, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>The kinds of measured elements.</summary>
    internal enum ElementType
    {
        TableRow,
        TableCell
    }
}
