// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Tree.ICaption, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Tree
{
    /// <summary>The caption of a tree node; it holds elements.</summary>
    public interface ICaption : IContainer
    {
        Paddings Paddings { get; set; }
        Margins Margins { get; set; }
        Background Background { get; set; }
        Borders Borders { get; set; }
    }
}
