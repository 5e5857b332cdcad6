// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Text.TextBlock, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Text;
using System.Xml;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Text
{
    /// <summary>Text laid out in wrapped lines.</summary>
    internal class TextBlock : Block, IText
    {
        private readonly StringBuilder _text = new StringBuilder();
        public Style Style { get; set; } = new Style();
        public TextAlignment Alignment { get; set; } = TextAlignment.Left;

        internal string Content { get { return _text.ToString(); } }

        public void AddContent(string text) { _text.Append(text); }
        /// <summary>
        /// Unlike Infragistics, which gives the added run the style passed in, this stub ignores
        /// the style argument, so the text is drawn in the block's Style.
        /// </summary>
        public void AddContent(string text, Style style) { _text.Append(text); }
        public void AddLineBreak() { _text.Append('\n'); }

        /// <summary>Rich content is formatted XML text: its text is kept, line breaks and paragraphs as new lines.</summary>
        public void AddRichContent(string text)
        {
            // Unlike Infragistics, this stub does not apply formatting tags: it keeps only their
            // text, with br and p turned into line breaks.
            XmlDocument doc = new XmlDocument();
            try
            {
                doc.LoadXml("<r>" + text + "</r>");
            }
            catch (XmlException)
            {
                _text.Append(text);
                return;
            }
            AppendNode(doc.DocumentElement);
        }

        private void AppendNode(XmlNode node)
        {
            foreach (XmlNode child in node.ChildNodes)
            {
                if (child is XmlText || child is XmlWhitespace || child is XmlCDataSection) _text.Append(child.Value);
                else if (child.Name == "br") _text.Append('\n');
                else
                {
                    AppendNode(child);
                    if (child.Name == "p") _text.Append('\n');
                }
            }
        }

        public Size Measure()
        {
            using (PdfRenderer r = PdfRenderer.ForMeasure())
            {
                float w = Width is FixedWidth ? ((FixedWidth)Width).Value : 10000f;
                List<string> lines = r.Wrap(Content, Style.Font, InnerWidth(w));
                float lw = 0;
                foreach (string line in lines) lw = Math.Max(lw, r.TextWidth(line, Style.Font));
                return new Size(lw, Measure(r, w));
            }
        }

        internal override float MeasureContent(PdfRenderer r, float width)
        {
            return r.Wrap(Content, Style.Font, width).Count * r.LineHeight(Style.Font);
        }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            List<string> lines = r.Wrap(Content, Style.Font, width);
            float lh = r.LineHeight(Style.Font);
            float total = lines.Count * lh;
            RA v = Alignment == null ? RA.Top : Alignment.Vertical;
            if (v == RA.Middle || v == RA.Center) y += Math.Max(0, (height - total) / 2);
            else if (v == RA.Bottom || v == RA.Far || v == RA.End) y += Math.Max(0, height - total);
            foreach (string line in lines)
            {
                r.Text(line, Style, Alignment == null ? RA.Left : Alignment.Horizontal, x, y, width);
                y += lh;
            }
        }
    }
}
