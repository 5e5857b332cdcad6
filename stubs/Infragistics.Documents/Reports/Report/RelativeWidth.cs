// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.RelativeWidth, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>A width in percent of the space the parent gives.</summary>
    public class RelativeWidth : Width
    {
        public RelativeWidth(float value) { Value = value; }
        public float Value { get; set; }
        public override WidthType Type { get { return WidthType.Relative; } }
    }
}
