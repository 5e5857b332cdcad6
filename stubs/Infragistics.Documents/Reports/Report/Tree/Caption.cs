// Stand-in for Infragistics.Documents.Reports.Report.Tree.Caption (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Tree
{
    internal class Caption : ContainerBlock, ICaption
    {
    }
}
