// Stand-in for Infragistics.Documents.Reports.Graphics.PaintMode (Infragistics is not served by any registry), written from its callers in this tree.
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
