// Stand-in for Infragistics.Documents.Reports.Graphics.IGraphics (Infragistics is not served by any registry), written from its callers in this tree.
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
