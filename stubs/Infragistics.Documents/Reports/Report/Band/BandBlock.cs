// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Band.BandBlock, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;

namespace Infragistics.Documents.Reports.Report.Band
{
    /// <summary>The band in the page flow: header pieces, content pieces (with the header to repeat), footer pieces.</summary>
    internal class BandBlock : ContainerBlock, IBand
    {
        /// <summary>
        /// Measures and draws a band as header, content, then footer, and splits it into pieces at
        /// which a page may break. The footer's Repeat flag is never read, so the footer appears
        /// once, after the content, whereas Infragistics repeats a footer marked Repeat on each
        /// page.
        /// </summary>
        private readonly BandPart _header = new BandPart();
        private readonly BandPart _footer = new BandPart();
        public IBandHeader Header { get { return _header; } }

        internal override Report Owner
        {
            get { return base.Owner; }
            set { base.Owner = value; _header.Owner = value; _footer.Owner = value; }
        }
        public IBandFooter Footer { get { return _footer; } }

        internal override float MeasureContent(PdfRenderer r, float width)
        {
            return _header.Measure(r, width) + base.MeasureContent(r, width) + _footer.Measure(r, width);
        }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            float h = _header.Measure(r, width);
            _header.Draw(r, x, y, width, h);
            y += h;
            h = base.MeasureContent(r, width);
            base.DrawContent(r, x, y, width, h);
            _footer.Draw(r, x, y + h, width, _footer.Measure(r, width));
        }

        internal override IEnumerable<Block> Pieces(PdfRenderer r)
        {
            if (Background != null || Borders != null) { yield return this; yield break; }
            foreach (Block p in _header.Pieces(r)) yield return p;
            foreach (Block item in Items)
                foreach (Block p in item.Pieces(r))
                {
                    if (_header.Repeat && _header.Items.Count > 0)
                    {
                        if (p.RepeatAfterBreak == null) p.RepeatAfterBreak = _header;
                        else if (p.RepeatAfterBreak != _header) p.RepeatAfterBreak = new Both(_header, p.RepeatAfterBreak);
                    }
                    yield return p;
                }
            foreach (Block p in _footer.Pieces(r)) yield return p;
        }
    }
}
