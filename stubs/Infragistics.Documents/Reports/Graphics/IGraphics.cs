// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.IGraphics, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>The drawing surface a report is laid out on.</summary>
    public interface IGraphics
    {
        void DrawImage(Image image, float x, float y, float width, float height);
    }
}
