// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.ICanvas, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Grid;
using Infragistics.Documents.Reports.Report.Projection;
using Infragistics.Documents.Reports.Report.Table;
using Infragistics.Documents.Reports.Report.Text;
using Infragistics.Documents.Reports.Report.Tree;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>A surface to draw shapes on; coordinates in points from its top left corner.</summary>
    public interface ICanvas
    {
        Width Width { get; set; }
        Height Height { get; set; }
        Pen Pen { get; set; }
        Brush Brush { get; set; }
        void StartShape(PaintMode mode);
        void EndShape();
        void DrawLine(float x1, float y1, float x2, float y2);
        void DrawRectangle(float x, float y, float width, float height);
        void FillRectangle(float x, float y, float width, float height);
        void DrawEllipse(float x, float y, float width, float height);
        void FillEllipse(float x, float y, float width, float height);
        void DrawCurve(Point[] points, float tension);
        void DrawImage(Image image, float x, float y, float width, float height);
        System.Drawing.Graphics CreateGraphics();
    }
}
