// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.IDrawing, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Something drawn into an area of the page, such as a background picture.</summary>
    public interface IDrawing
    {
        void OnDraw(IGraphics graphics, float x, float y, float width, float height);
    }
}
