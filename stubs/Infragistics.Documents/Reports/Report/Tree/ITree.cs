// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Tree.ITree, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Tree
{
    /// <summary>A tree of nodes, each with a caption and child nodes indented below it.</summary>
    public interface ITree
    {
        INode Root { get; }
        Width Width { get; set; }
        Margins Margins { get; set; }
    }
}
