// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Tree.Caption, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Tree
{
    internal class Caption : ContainerBlock, ICaption
    {
    }
}
