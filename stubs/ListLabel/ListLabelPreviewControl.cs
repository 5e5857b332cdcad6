// Stand-in for List & Label's preview control: a panel that shows the report data handed to
// ListLabel.Print as read-only text. The toolbar settings are kept and not drawn.
using System.ComponentModel;
using System.Windows.Forms;

namespace combit.Reporting
{
    public class ListLabelPreviewControl : UserControl
    {
        private readonly TextBox page = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, WordWrap = false };

        public ListLabelPreviewControl() { Controls.Add(page); }

        public ListLabelPreviewControl(IContainer container) : this() { container?.Add(this); }

        public bool AllowRbuttonUsage { get; set; }
        public LlPreviewControlCloseMode CloseMode { get; set; }
        public int CurrentPage { get; set; }
        public bool ForceReadOnly { get; set; }
        public bool SlideshowMode { get; set; }
        public PreviewToolbarButtons ToolbarButtons { get; } = new PreviewToolbarButtons();

        internal void ShowReport(string text) { page.Text = text; }
    }
}
