// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Table.TableCell, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report;
using Infragistics.Documents.Reports.Report.Grid;
using Infragistics.Documents.Reports.Report.Projection;
using Infragistics.Documents.Reports.Report.Text;
using Infragistics.Documents.Reports.Report.Tree;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Table
{
    /// <summary>
    /// A table cell: it holds elements and measures them, at the width its row gives it, into
    /// one area of the region.
    /// </summary>
    internal class TableCell : Element, ITableCell
    {
        private static readonly Margins NoMargins = new Margins();
        private static readonly ContentAlignment DefaultAlignment = new ContentAlignment(RA.Left, RA.Top);
        private readonly ContainerBlock _content = new ContainerBlock();
        private TableRow _row;

        public TableCell(Report report, TableRow row) : base(report) { _row = row; _content.Owner = report; }

        public void InitializeParent(TableRow row) { _row = row; }

        public Width Width { get; set; } = AutoWidth.Instance;
        public Height Height { get; set; }
        public Margins Margins { get; set; }
        public Paddings Paddings { get; set; }
        public Background Background { get; set; }
        public Borders Borders { get; set; }
        public ContentAlignment Alignment { get; set; }
        public ITableRow Parent { get { return _row; } }
        public Height GetHeight() { return Height; }

        internal Margins MarginsResolved { get { return Margins ?? NoMargins; } }
        internal Borders BordersResolved { get { return Borders; } }
        internal ContentAlignment AlignmentResolved { get { return Alignment ?? DefaultAlignment; } }
        internal float ActiveWidth { get; set; }
        internal bool Measured { get; private set; }

        public IText AddText() { return _content.AddText(); }
        public ITable AddTable() { return _content.AddTable(); }
        public IGrid AddGrid() { return _content.AddGrid(); }
        public IImage AddImage(Image image) { return _content.AddImage(image); }
        public ICanvas AddCanvas() { return _content.AddCanvas(); }
        public ISite AddSite() { return _content.AddSite(); }
        public IRule AddRule() { return _content.AddRule(); }
        public ITree AddTree() { return _content.AddTree(); }
        public IGroup AddGroup() { return _content.AddGroup(); }
        public void AddDummy() { }

        /// <summary>A fixed width is taken as it is; other kinds ask for their share of the region.</summary>
        public override Bounds GetBounds(Composition composition, IGraphics graphics)
        {
            if (Width is FixedWidth) return new Bounds(((FixedWidth)Width).Value, ((FixedWidth)Width).Value);
            if (Width is RelativeWidth) return new Bounds(0, composition.Scene.Width * ((RelativeWidth)Width).Value / 100f);
            return new Bounds(0, composition.Scene.Width);
        }

        /// <summary>
        /// Places the cell's area at the left of the scene. In normal mode a cell taller than the
        /// space left is not placed and asks to break before; flush modes place it anyway.
        /// </summary>
        public override MeasureResult Measure(Composition composition, IGraphics graphics, MeasureMode mode)
        {
            PdfRenderer r = (PdfRenderer)graphics;
            float pl = Paddings == null ? 0 : Paddings.Left, pr = Paddings == null ? 0 : Paddings.Right;
            float pt = Paddings == null ? 0 : Paddings.Top, pb = Paddings == null ? 0 : Paddings.Bottom;
            float inner = Math.Max(ActiveWidth - pl - pr, 1f);
            float content = _content.MeasureContent(r, inner);
            float h = Height is FixedHeight ? ((FixedHeight)Height).Value : content + pt + pb;
            if (mode == MeasureMode.Normal && h > composition.Scene.Height)
            {
                return MeasureResult.BreakBefore;
            }
            Composition area = new Composition
            {
                Left = composition.Scene.Left + MarginsResolved.Left,
                Top = composition.Scene.Top,
                Width = ActiveWidth,
                Height = h,
                Borders = BordersResolved,
                Paddings = Paddings,
                Background = Background,
                Parent = composition,
                Block = _content,
                BlockHeight = content
            };
            area.ResetScene();
            composition.Content.Add(area);
            Measured = true;
            return MeasureResult.Ok;
        }

        public override void Process(Visitor visitor) { visitor.Process(this); }

        public override void Reset()
        {
            Measured = false;
            base.Reset();
        }

        public override ElementType Type { get { return ElementType.TableCell; } }
    }
}
