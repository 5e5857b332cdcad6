// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.PaintMode, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>How a shape drawn on a canvas is painted.</summary>
    public enum PaintMode
    {
        Default,
        Fill,
        StrokePath,
        FillAndStroke
    }
}
