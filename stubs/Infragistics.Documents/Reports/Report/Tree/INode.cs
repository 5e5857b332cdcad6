// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Tree.INode, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Tree
{
    /// <summary>A tree node.</summary>
    public interface INode
    {
        ICaption Caption { get; }
        float Indent { get; set; }
        float Interval { get; set; }
        Lines Lines { get; set; }
        object Parent { get; }
        INode AddNode();
    }
}
