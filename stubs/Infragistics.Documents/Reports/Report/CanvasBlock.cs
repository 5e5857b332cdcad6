// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.CanvasBlock, written from its callers in this tree.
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
    /// <summary>Shapes recorded while the report is built and drawn when it is published.</summary>
    internal class CanvasBlock : Block, ICanvas
    {
        /// <summary>
        /// Each drawing call is stored together with the pen and brush current at that call. All
        /// stored calls are replayed, offset to the block's position, when the block is drawn.
        /// </summary>
        private readonly List<Action<PdfRenderer, float, float>> _shapes = new List<Action<PdfRenderer, float, float>>();
        private PaintMode _mode = PaintMode.Default;
        public Pen Pen { get; set; } = Pens.Black;
        public Brush Brush { get; set; }

        public void StartShape(PaintMode mode) { _mode = mode; }
        public void EndShape() { _mode = PaintMode.Default; }

        private void Add(Action<PdfRenderer, Pen, Brush, float, float> shape)
        {
            Pen pen = _mode == PaintMode.Fill ? null : Pen;
            Brush brush = _mode == PaintMode.StrokePath ? null : Brush;
            _shapes.Add((r, x, y) => shape(r, pen, brush, x, y));
        }

        public void DrawLine(float x1, float y1, float x2, float y2) { Pen pen = Pen; _shapes.Add((r, x, y) => r.Line(pen, x + x1, y + y1, x + x2, y + y2)); }
        public void DrawRectangle(float x0, float y0, float w, float h) { Add((r, pen, brush, x, y) => r.Rectangle(pen, brush, x + x0, y + y0, w, h)); }
        public void FillRectangle(float x0, float y0, float w, float h) { Brush brush = Brush; _shapes.Add((r, x, y) => r.Rectangle(null, brush, x + x0, y + y0, w, h)); }
        public void DrawEllipse(float x0, float y0, float w, float h) { Add((r, pen, brush, x, y) => r.Ellipse(pen, brush, x + x0, y + y0, w, h)); }
        public void FillEllipse(float x0, float y0, float w, float h) { Brush brush = Brush; _shapes.Add((r, x, y) => r.Ellipse(null, brush, x + x0, y + y0, w, h)); }
        /// <summary>
        /// The tension argument is ignored and the points are joined by straight lines, whereas
        /// Infragistics draws a smooth curve through them whose bend the tension sets.
        /// </summary>
        public void DrawCurve(Point[] points, float tension)
        {
            Pen pen = Pen;
            _shapes.Add((r, x, y) => { for (int i = 1; i < points.Length; i++) r.Line(pen, x + points[i - 1].X, y + points[i - 1].Y, x + points[i].X, y + points[i].Y); });
        }
        public void DrawImage(Image image, float x0, float y0, float w, float h) { _shapes.Add((r, x, y) => r.DrawImage(image, x + x0, y + y0, w, h)); }

        /// <summary>A GDI+ surface over a bitmap of the canvas size (96 dpi); the bitmap is drawn over the canvas.</summary>
        public System.Drawing.Graphics CreateGraphics()
        {
            float w = Width is FixedWidth ? ((FixedWidth)Width).Value : 100f;
            float h = Height is FixedHeight ? ((FixedHeight)Height).Value : 100f;
            System.Drawing.Bitmap bitmap = new System.Drawing.Bitmap(Math.Max(1, (int)Math.Ceiling(w * 96f / 72f)), Math.Max(1, (int)Math.Ceiling(h * 96f / 72f)));
            _shapes.Add((r, x, y) => r.DrawImage(new Image(bitmap), x, y, w, h));
            return System.Drawing.Graphics.FromImage(bitmap);
        }

        internal override float MeasureContent(PdfRenderer r, float width) { return 0; }
        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            foreach (Action<PdfRenderer, float, float> shape in _shapes) shape(r, x, y);
        }
    }
}
