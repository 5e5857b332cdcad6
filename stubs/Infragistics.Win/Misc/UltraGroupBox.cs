// Stand-in for Infragistics.Win.Misc.UltraGroupBox (Infragistics.Win assembly, not served): a frame with
// a caption around the controls put into it.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraGroupBox : UltraControlBase
    {
        public UltraGroupBox()
        {
            SetStyle(ControlStyles.Selectable, false);
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer, true);
            Size = new Size(200, 100);
        }

        public GroupBoxBorderStyle BorderStyle { get; set; }
        public UIElementBorderStyle HeaderBorderStyle { get; set; }
        public Appearance HeaderAppearance { get; set; }

        public override Rectangle DisplayRectangle
        {
            get
            {
                int top = Font.Height + 2;
                return new Rectangle(3, top, System.Math.Max(0, Width - 6), System.Math.Max(0, Height - top - 3));
            }
        }

        protected override void OnTextChanged(System.EventArgs e)
        {
            base.OnTextChanged(e);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int middle = Font.Height / 2;
            if (BorderStyle != GroupBoxBorderStyle.None)
                ControlPaint.DrawBorder(e.Graphics, new Rectangle(0, middle, Width, Height - middle), SystemColors.ControlDark, ButtonBorderStyle.Solid);
            if (!string.IsNullOrEmpty(Text))
            {
                var size = TextRenderer.MeasureText(Text, Font);
                var area = new Rectangle(6, 0, size.Width, size.Height);
                using (var back = new SolidBrush(BackColor))
                    e.Graphics.FillRectangle(back, area);
                TextRenderer.DrawText(e.Graphics, Text, Font, area, ForeColor);
            }
        }
    }
}
