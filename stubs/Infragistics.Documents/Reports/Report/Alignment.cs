// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Alignment, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Alignment on one axis; Near, Start and Default place at the start, Far and End at the end.</summary>
    public enum Alignment
    {
        Left,
        Center,
        Right,
        Top,
        Bottom,
        Middle,
        Near,
        Far,
        Justify,
        Stretch,
        Default,
        Start,
        End
    }
}
