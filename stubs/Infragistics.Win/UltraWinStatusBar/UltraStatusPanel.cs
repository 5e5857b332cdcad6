// Stand-in for Infragistics.Win.UltraWinStatusBar.UltraStatusPanel (Infragistics.Win assembly, not served):
// one panel of a status bar: a text, or the date and time in DateTimeFormat.
using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
    public class UltraStatusPanel
    {
        internal readonly ToolStripStatusLabel Label = new ToolStripStatusLabel { TextAlign = System.Drawing.ContentAlignment.MiddleLeft };
        private PanelStyle style;
        private PanelSizingMode sizingMode;
        private Appearance appearance;

        public string Key { get; set; }
        public string DateTimeFormat { get; set; }

        public string Text
        {
            get { return Label.Text; }
            set { Label.Text = value; }
        }

        public int Width
        {
            get { return Label.Width; }
            set { Label.AutoSize = false; Label.Width = value; }
        }

        public PanelStyle Style
        {
            get { return style; }
            set { style = value; ShowTime(); }
        }

        public PanelSizingMode SizingMode
        {
            get { return sizingMode; }
            set { sizingMode = value; Label.Spring = value == PanelSizingMode.Spring; }
        }

        public Appearance Appearance
        {
            get { return appearance ?? (Appearance = new Appearance()); }
            set
            {
                appearance = value;
                if (value == null) return;
                if (!value.ForeColor.IsEmpty) Label.ForeColor = value.ForeColor;
                if (!value.BackColor.IsEmpty) Label.BackColor = value.BackColor;
                Label.TextAlign = AppearanceBase.ToContentAlignment(value.TextHAlign, value.TextVAlign, System.Drawing.ContentAlignment.MiddleLeft);
            }
        }

        /// <summary>Shows the current date and time (the status bar calls this each second).</summary>
        internal void ShowTime()
        {
            if (style == PanelStyle.DateTime)
                Label.Text = DateTime.Now.ToString(string.IsNullOrEmpty(DateTimeFormat) ? "g" : DateTimeFormat);
        }
    }
}
