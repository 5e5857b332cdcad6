// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.PdfRenderer, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>
    /// Lays a report out on pages and writes it as PDF through PDFsharp: each section's elements
    /// are placed one below the other, a new page begins where the next piece no longer fits,
    /// and the page numbers are written last.
    /// </summary>
    internal class PdfRenderer : IGraphics, IDisposable
    {
        private readonly Report _report;
        private readonly Dictionary<string, XFont> _fonts = new Dictionary<string, XFont>();
        private XGraphics _gfx;

        static PdfRenderer()
        {
            if (GlobalFontSettings.FontResolver == null)
            {
                GlobalFontSettings.FontResolver = new SystemFontResolver();
            }
        }

        internal PdfRenderer(Report report) { _report = report; }

        internal static PdfRenderer ForMeasure()
        {
            PdfRenderer r = new PdfRenderer(null);
            r._gfx = XGraphics.CreateMeasureContext(new XSize(2000, 2000), XGraphicsUnit.Point, XPageDirection.Downwards);
            return r;
        }

        public void Dispose()
        {
            if (_gfx != null) _gfx.Dispose();
            _gfx = null;
        }

        internal void Write(Stream stream)
        {
            PdfDocument document = new PdfDocument();
            foreach (Section.Section section in _report.Sections)
            {
                float pw = section.PageSize.Width, ph = section.PageSize.Height;
                if (section.PageOrientation == PageOrientation.Landscape) { float t = pw; pw = ph; ph = t; }
                Margins m = section.PageMargins;
                float width = pw - m.Left - m.Right, top = m.Top, bottom = ph - m.Bottom;
                List<PdfPage> pages = new List<PdfPage>();
                Composition page = NewPage(document, pages, pw, ph, m.Left, top, width, bottom - top);
                bool fresh = true;
                foreach (Block item in section.Items)
                {
                    foreach (Block piece in item.Pieces(this))
                    {
                        // A piece that does not fit starts a new page, after the header that repeats
                        // there; on a fresh page every piece is placed.
                        for (int attempt = 0; !piece.Place(this, page, fresh || attempt > 1); attempt++)
                        {
                            page = NewPage(document, pages, pw, ph, m.Left, top, width, bottom - top);
                            fresh = true;
                            if (piece.RepeatAfterBreak != null) piece.RepeatAfterBreak.Place(this, page, true);
                        }
                        fresh = false;
                    }
                }
                Dispose();
                if (section.Numbering != null) Number(section, pages, pw, ph);
            }
            document.Save(stream, false);
        }

        /// <summary>Starts a page; the region its content is placed in is the box inside the margins.</summary>
        private Composition NewPage(PdfDocument document, List<PdfPage> pages, float pw, float ph, float left, float top, float width, float height)
        {
            Dispose();
            PdfPage page = document.AddPage();
            page.Width = XUnit.FromPoint(pw);
            page.Height = XUnit.FromPoint(ph);
            pages.Add(page);
            _gfx = XGraphics.FromPdfPage(page);
            Composition region = new Composition { Left = left, Top = top, Width = width, Height = height };
            region.ResetScene();
            return region;
        }

        /// <summary>Draws an area moved by an offset.</summary>
        internal void Shifted(Area area, float dx, float dy)
        {
            if (dx == 0 && dy == 0) { area.Draw(this); return; }
            XGraphicsState state = _gfx.Save();
            _gfx.TranslateTransform(dx, dy);
            area.Draw(this);
            _gfx.Restore(state);
        }

        private void Number(Section.Section section, List<PdfPage> pages, float pw, float ph)
        {
            Section.PageNumbering n = section.Numbering;
            Margins m = section.PageMargins;
            for (int i = 0; i < pages.Count; i++)
            {
                if (i == 0 && n.SkipFirst) continue;
                string text = n.Template.Replace("[Page #]", (n.First + i).ToString()).Replace("[TotalPages]", pages.Count.ToString());
                using (_gfx = XGraphics.FromPdfPage(pages[i]))
                {
                    float lh = LineHeight(n.Style.Font);
                    RA v = n.Alignment.Vertical;
                    float y = v == RA.Top || v == RA.Near || v == RA.Start || v == RA.Default || v == RA.Stretch ? Math.Max(m.Top - lh, 0) : v == RA.Middle || v == RA.Center ? (ph - lh) / 2 : Math.Min(ph - m.Bottom, ph - lh);
                    Text(text, n.Style, n.Alignment.Horizontal, m.Left + n.OffsetX, y + n.OffsetY, pw - m.Left - m.Right);
                }
                _gfx = null;
            }
        }

        private XFont Font(Font font)
        {
            string key = font.Name + "|" + font.Size + "|" + font.Bold + "|" + font.Italic + "|" + font.Underline;
            XFont x;
            if (!_fonts.TryGetValue(key, out x))
            {
                XFontStyleEx style = (font.Bold ? XFontStyleEx.Bold : 0) | (font.Italic ? XFontStyleEx.Italic : 0) | (font.Underline ? XFontStyleEx.Underline : 0);
                x = new XFont(font.Name ?? "Arial", font.Size > 0 ? font.Size : 10f, style);
                _fonts[key] = x;
            }
            return x;
        }

        internal float LineHeight(Font font) { return (float)Font(font).GetHeight(); }

        internal float TextWidth(string text, Font font) { return (float)_gfx.MeasureString(text, Font(font)).Width; }

        /// <summary>Breaks text into lines that fit the width: at line feeds, then between words, then inside over-long words.</summary>
        internal List<string> Wrap(string text, Font font, float width)
        {
            List<string> lines = new List<string>();
            foreach (string para in (text ?? "").Replace("\r\n", "\n").Split('\n'))
            {
                string line = "";
                foreach (string word in para.Split(' '))
                {
                    string candidate = line.Length == 0 ? word : line + " " + word;
                    if (line.Length > 0 && TextWidth(candidate, font) > width)
                    {
                        lines.Add(line);
                        candidate = word;
                    }
                    while (candidate.Length > 1 && TextWidth(candidate, font) > width)
                    {
                        int n = candidate.Length - 1;
                        while (n > 1 && TextWidth(candidate.Substring(0, n), font) > width) n--;
                        lines.Add(candidate.Substring(0, n));
                        candidate = candidate.Substring(n);
                    }
                    line = candidate;
                }
                lines.Add(line);
            }
            return lines;
        }

        private static XColor ToX(Color c) { return XColor.FromArgb(c.R, c.G, c.B); }
        private static XPen ToX(Pen p) { return p == null ? null : new XPen(ToX(p.Color), p.Width); }
        /// <summary>
        /// Any brush that is not a SolidColorBrush becomes null here, so gradient, hatch or image
        /// brushes draw no fill in this stub (text falls back to black), unlike Infragistics, which
        /// paints with those brushes.
        /// </summary>
        private static XBrush ToX(Brush b) { SolidColorBrush s = b as SolidColorBrush; return s == null ? null : new XSolidBrush(ToX(s.Color)); }

        internal void Text(string line, Text.Style style, RA horizontal, float x, float y, float width)
        {
            XFont font = Font(style.Font);
            XBrush brush = ToX(style.Brush) ?? XBrushes.Black;
            float w = TextWidth(line, style.Font);
            if (horizontal == RA.Center || horizontal == RA.Middle) x += (width - w) / 2;
            else if (horizontal == RA.Right || horizontal == RA.Far || horizontal == RA.End) x += width - w;
            _gfx.DrawString(line, font, brush, new XRect(x, y, Math.Max(w, 1), font.GetHeight()), XStringFormats.TopLeft);
        }

        internal void DrawFrame(Background background, Borders borders, float x, float y, float width, float height)
        {
            if (background != null)
            {
                XBrush brush = ToX(background.Brush);
                if (brush != null) _gfx.DrawRectangle(brush, x, y, width, height);
                if (background.Drawing != null) background.Drawing.OnDraw(this, x, y, width, height);
            }
            if (borders != null)
            {
                Line(borders.Top, x, y, x + width, y);
                Line(borders.Bottom, x, y + height, x + width, y + height);
                Line(borders.Left, x, y, x, y + height);
                Line(borders.Right, x + width, y, x + width, y + height);
            }
        }

        internal void Line(Pen pen, float x1, float y1, float x2, float y2)
        {
            if (pen != null) _gfx.DrawLine(ToX(pen), x1, y1, x2, y2);
        }

        internal void Rectangle(Pen pen, Brush brush, float x, float y, float width, float height)
        {
            XPen p = ToX(pen);
            XBrush b = ToX(brush);
            if (p != null && b != null) _gfx.DrawRectangle(p, b, x, y, width, height);
            else if (b != null) _gfx.DrawRectangle(b, x, y, width, height);
            else if (p != null) _gfx.DrawRectangle(p, x, y, width, height);
        }

        internal void Ellipse(Pen pen, Brush brush, float x, float y, float width, float height)
        {
            XPen p = ToX(pen);
            XBrush b = ToX(brush);
            if (p != null && b != null) _gfx.DrawEllipse(p, b, x, y, width, height);
            else if (b != null) _gfx.DrawEllipse(b, x, y, width, height);
            else if (p != null) _gfx.DrawEllipse(p, x, y, width, height);
        }

        public void DrawImage(Image image, float x, float y, float width, float height)
        {
            MemoryStream png = new MemoryStream();
            image.Native.Save(png, System.Drawing.Imaging.ImageFormat.Png);
            png.Position = 0;
            using (XImage x0 = XImage.FromStream(png))
            {
                _gfx.DrawImage(x0, x, y, width, height);
            }
        }
    }
}
