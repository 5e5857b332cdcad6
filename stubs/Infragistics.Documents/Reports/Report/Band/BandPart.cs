// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Band.BandPart, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Band
{
    internal class BandPart : ContainerBlock, IBandHeader, IBandFooter
    {
        public bool Repeat { get; set; }
    }
}
