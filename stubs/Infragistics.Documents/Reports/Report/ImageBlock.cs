// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.ImageBlock, written from its callers in this tree.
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
    /// <summary>An image scaled into its width.</summary>
    internal class ImageBlock : Block, IImage
    {
        private Image _image;
        internal ImageBlock(Image image) { _image = image; }
        public ContentAlignment Alignment { get; set; }

        /// <summary>Makes the colour given as hex text (#RRGGBB) transparent.</summary>
        public void SetTransparentColor(string color)
        {
            _image = new Image(_image.Native, new Color(System.Drawing.ColorTranslator.FromHtml(color)));
        }

        private float NaturalWidth { get { return _image.Width * 72f / 96f; } }

        internal override float MeasureContent(PdfRenderer r, float width)
        {
            float w = Math.Min(NaturalWidth, width);
            return _image.Height * 72f / 96f * w / NaturalWidth;
        }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            float w = Math.Min(NaturalWidth, width);
            float h = Math.Min(MeasureContent(r, width), height);
            if (Alignment != null && Alignment.Horizontal == RA.Center) x += (width - w) / 2;
            else if (Alignment != null && (Alignment.Horizontal == RA.Right || Alignment.Horizontal == RA.Far || Alignment.Horizontal == RA.End)) x += width - w;
            r.DrawImage(_image, x, y, w, h);
        }
    }
}
