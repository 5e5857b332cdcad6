// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Block, written from its callers in this tree.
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
    /// <summary>
    /// The base of the elements the stand-in lays out: an element measures its height for a
    /// width and draws itself into a rectangle.
    /// </summary>
    internal abstract class Block
    {
        public Width Width { get; set; }
        public Height Height { get; set; }
        public Margins Margins { get; set; }
        public Paddings Paddings { get; set; }
        public Background Background { get; set; }
        public Borders Borders { get; set; }

        /// <summary>Drawn at the top of a new page before this piece, when a page breaks before it.</summary>
        internal Block RepeatAfterBreak;

        /// <summary>The report the element belongs to.</summary>
        internal virtual Report Owner { get; set; }

        /// <summary>
        /// Places the piece below what the page region holds and draws it; false, with nothing
        /// placed, where it does not fit and the page is not fresh.
        /// </summary>
        internal virtual bool Place(PdfRenderer r, Composition page, bool fresh)
        {
            float h = Measure(r, page.Scene.Width);
            if (!fresh && h > page.ResidualHeight) return false;
            Draw(r, page.Scene.Left, page.Scene.Top + page.ActiveHeight, page.Scene.Width, h);
            page.ActiveHeight += h;
            return true;
        }

        /// <summary>The height the content itself needs at this inner width.</summary>
        internal abstract float MeasureContent(PdfRenderer r, float width);
        internal abstract void DrawContent(PdfRenderer r, float x, float y, float width, float height);

        /// <summary>The pieces a page may break between; an element on its own is one piece.</summary>
        internal virtual IEnumerable<Block> Pieces(PdfRenderer r) { yield return this; }

        internal float OuterWidth(float available)
        {
            float w = available;
            if (Width is FixedWidth) w = Math.Min(((FixedWidth)Width).Value, available);
            else if (Width is RelativeWidth) w = available * ((RelativeWidth)Width).Value / 100f;
            return w;
        }

        internal float Measure(PdfRenderer r, float width)
        {
            float h;
            if (Height is FixedHeight) h = ((FixedHeight)Height).Value;
            else h = MeasureContent(r, InnerWidth(width)) + (Paddings == null ? 0 : Paddings.Top + Paddings.Bottom);
            return h + (Margins == null ? 0 : Margins.Top + Margins.Bottom);
        }

        internal float InnerWidth(float width)
        {
            float w = OuterWidth(width);
            if (Margins != null) w -= Margins.Left + Margins.Right;
            if (Paddings != null) w -= Paddings.Left + Paddings.Right;
            return Math.Max(w, 1f);
        }

        internal void Draw(PdfRenderer r, float x, float y, float width, float height)
        {
            float w = OuterWidth(width);
            if (Margins != null) { x += Margins.Left; y += Margins.Top; w -= Margins.Left + Margins.Right; height -= Margins.Top + Margins.Bottom; }
            r.DrawFrame(Background, Borders, x, y, w, height);
            if (Paddings != null) { x += Paddings.Left; y += Paddings.Top; w -= Paddings.Left + Paddings.Right; height -= Paddings.Top + Paddings.Bottom; }
            DrawContent(r, x, y, Math.Max(w, 1f), height);
        }
    }
}
