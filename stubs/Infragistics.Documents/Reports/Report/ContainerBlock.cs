// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.ContainerBlock, written from its callers in this tree.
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
    /// <summary>Elements laid out one below the other; the base of sections, cells and groups.</summary>
    internal class ContainerBlock : Block, IGroup, ISite
    {
        internal readonly List<Block> Items = new List<Block>();

        internal T Add<T>(T block) where T : Block { block.Owner = Owner; Items.Add(block); return block; }

        public IText AddText() { return Add(new TextBlock()); }
        public ITable AddTable() { return Add(new Table.Table()); }
        public IGrid AddGrid() { return Add(new GridBlock()); }
        public IImage AddImage(Image image) { return Add(new ImageBlock(image)); }
        public ICanvas AddCanvas() { return Add(new CanvasBlock()); }
        public ISite AddSite() { return Add(new ContainerBlock()); }
        public IRule AddRule() { return Add(new RuleBlock()); }
        public ITree AddTree() { return Add(new TreeBlock()); }
        public IGroup AddGroup() { return Add(new ContainerBlock()); }
        public void AddDummy() { }

        internal override float MeasureContent(PdfRenderer r, float width)
        {
            float h = 0;
            foreach (Block b in Items) h += b.Measure(r, width);
            return h;
        }

        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height)
        {
            foreach (Block b in Items)
            {
                float h = b.Measure(r, width);
                b.Draw(r, x, y, width, h);
                y += h;
            }
        }

        /// <summary>The pieces of the items, moved in by this container's margins and paddings.</summary>
        internal override IEnumerable<Block> Pieces(PdfRenderer r)
        {
            if (Background != null || Borders != null || Height is FixedHeight) { yield return this; yield break; }
            float left = (Margins == null ? 0 : Margins.Left) + (Paddings == null ? 0 : Paddings.Left);
            float right = (Margins == null ? 0 : Margins.Right) + (Paddings == null ? 0 : Paddings.Right);
            float top = (Margins == null ? 0 : Margins.Top) + (Paddings == null ? 0 : Paddings.Top);
            float bottom = (Margins == null ? 0 : Margins.Bottom) + (Paddings == null ? 0 : Paddings.Bottom);
            if (top > 0) yield return new Inset(null, 0, 0, top);
            foreach (Block b in Items)
                foreach (Block p in b.Pieces(r)) yield return left > 0 || right > 0 ? new Inset(p, left, right, 0) : p;
            if (bottom > 0) yield return new Inset(null, 0, 0, bottom);
        }
    }
}
