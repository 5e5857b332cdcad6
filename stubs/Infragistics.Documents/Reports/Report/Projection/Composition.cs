// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Projection.Composition, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Projection
{
    /// <summary>An area that holds content: child areas, or an element drawn into its scene, aligned inside it.</summary>
    internal class Composition : Area
    {
        private readonly Stack<Scene> _saved = new Stack<Scene>();

        public Scene Scene { get; set; } = new Scene();
        public List<Area> Content { get; } = new List<Area>();
        public float ActiveHeight { get; set; }
        public float ResidualHeight { get { return Scene.Height - ActiveHeight; } }

        /// <summary>The block drawn in the scene (a cell's content), and its height.</summary>
        internal Block Block { get; set; }
        internal float BlockHeight { get; set; }
        internal float OffsetX { get; set; }
        internal float OffsetY { get; set; }

        public override bool Empty { get { return Content.Count == 0 && (Block == null || Block is ContainerBlock && ((ContainerBlock)Block).Items.Count == 0); } }

        public void SaveScene() { _saved.Push(Scene.Copy()); }
        public void RestoreScene() { Scene = _saved.Pop(); }

        /// <summary>The scene becomes the area inside the paddings.</summary>
        public override void ResetScene()
        {
            float pl = Paddings == null ? 0 : Paddings.Left, pr = Paddings == null ? 0 : Paddings.Right;
            float pt = Paddings == null ? 0 : Paddings.Top, pb = Paddings == null ? 0 : Paddings.Bottom;
            Scene = new Scene { Left = Left + pl, Top = Top + pt, Width = Math.Max(Width - pl - pr, 0), Height = Math.Max(Height - pt - pb, 0) };
            OffsetX = 0;
            OffsetY = 0;
        }

        private float ContentHeight
        {
            get
            {
                float h = BlockHeight;
                foreach (Area a in Content) h = Math.Max(h, a.Top + a.Height - Scene.Top);
                return h;
            }
        }

        /// <summary>Blocks take the whole width and align their own lines, so horizontal alignment moves child areas only.</summary>
        public static void AlignHorizontal(Composition composition, ContentAlignment alignment, Layout layout)
        {
            float used = 0;
            foreach (Area a in composition.Content) used = Math.Max(used, a.Left + a.Width - composition.Scene.Left);
            if (composition.Content.Count == 0) return;
            float free = Math.Max(composition.Scene.Width - used, 0);
            RA h = alignment.Horizontal;
            composition.OffsetX = h == RA.Center || h == RA.Middle ? free / 2 : h == RA.Right || h == RA.Far || h == RA.End ? free : 0;
        }

        public static void AlignVertical(Composition composition, ContentAlignment alignment, Layout layout)
        {
            float free = Math.Max(composition.Scene.Height - composition.ContentHeight, 0);
            RA v = alignment.Vertical;
            composition.OffsetY = v == RA.Middle || v == RA.Center ? free / 2 : v == RA.Bottom || v == RA.Far || v == RA.End ? free : 0;
        }

        internal override void Draw(PdfRenderer r)
        {
            base.Draw(r);
            if (Block != null) Block.DrawContent(r, Scene.Left + OffsetX, Scene.Top + OffsetY, Scene.Width, Math.Max(Scene.Height - OffsetY, BlockHeight));
            foreach (Area a in Content) r.Shifted(a, OffsetX, OffsetY);
        }
    }
}
