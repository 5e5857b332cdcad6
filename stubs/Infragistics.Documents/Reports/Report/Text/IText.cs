// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Text.IText, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Text;
using System.Xml;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Text
{
    /// <summary>A paragraph of text.</summary>
    public interface IText
    {
        Style Style { get; set; }
        TextAlignment Alignment { get; set; }
        Width Width { get; set; }
        Height Height { get; set; }
        Margins Margins { get; set; }
        Paddings Paddings { get; set; }
        Background Background { get; set; }
        Borders Borders { get; set; }
        void AddContent(string text);
        void AddContent(string text, Style style);
        void AddRichContent(string text);
        void AddLineBreak();
        Size Measure();
    }
}
