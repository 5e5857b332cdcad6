// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.TextAlignment, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Alignment of text lines.</summary>
    public class TextAlignment : ContentAlignment
    {
        public TextAlignment() { }
        public TextAlignment(Alignment horizontal) : base(horizontal, Alignment.Top) { }
        public TextAlignment(Alignment horizontal, Alignment vertical) : base(horizontal, vertical) { }
        public static TextAlignment Left { get { return new TextAlignment(Alignment.Left); } }
        public static TextAlignment Center { get { return new TextAlignment(Alignment.Center); } }
        public static TextAlignment Right { get { return new TextAlignment(Alignment.Right); } }
        public static TextAlignment Justify { get { return new TextAlignment(Alignment.Justify); } }
    }
}
