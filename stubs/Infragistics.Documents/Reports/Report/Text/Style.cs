// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Text.Style, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Text;
using System.Xml;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Text
{
    /// <summary>The font and fill of text.</summary>
    public class Style
    {
        public Style() : this(new Font("Arial", 10f), Brushes.Black) { }
        public Style(Font font, Brush brush) { Font = font; Brush = brush; }
        public Font Font { get; set; }
        public Brush Brush { get; set; }
    }
}
