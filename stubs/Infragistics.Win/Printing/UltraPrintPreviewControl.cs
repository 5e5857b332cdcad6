// Stand-in for Infragistics.Win.Printing.UltraPrintPreviewControl (Infragistics.Win assembly, not served):
// shows the pages of its Document (a PrintPreviewControl) at the zoom its Settings give, and prints them.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Printing
{
    public class UltraPrintPreviewControl : PrintPreviewControl, System.ComponentModel.ISupportInitialize
    {
        private readonly PreviewSettings settings = new PreviewSettings();

        public UltraPrintPreviewControl()
        {
            settings.Changed += (s, e) => ApplyZoom();
        }

        public PreviewSettings Settings { get { return settings; } }

        public Color BackColorInternal
        {
            get { return BackColor; }
            set { BackColor = value; }
        }

        public void PerformAction(UltraPrintPreviewControlAction action)
        {
            if (action == UltraPrintPreviewControlAction.RepaintPreview)
                InvalidatePreview();
        }

        /// <summary>Prints the document, after the printer dialog when asked (its Cancel prints nothing).</summary>
        public void Print(bool showPrintDialog)
        {
            if (Document == null) return;
            if (showPrintDialog)
            {
                using (var dialog = new PrintDialog { Document = Document, AllowSomePages = true, UseEXDialog = true })
                    if (dialog.ShowDialog(FindForm()) != DialogResult.OK) return;
            }
            Document.Print();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            ApplyZoom();
        }

        private void ApplyZoom()
        {
            switch (settings.ZoomMode)
            {
                case ZoomMode.WholePage:
                    AutoZoom = true;
                    break;
                case ZoomMode.PageWidth:
                case ZoomMode.MarginsWidth:
                    if (Document == null) break;
                    var page = Document.DefaultPageSettings;
                    double width = page.Bounds.Width;
                    if (settings.ZoomMode == ZoomMode.MarginsWidth)
                        width -= page.Margins.Left + page.Margins.Right;
                    if (width > 0) Zoom = Math.Max(0.05, (ClientSize.Width - 30) / width);
                    break;
                default:
                    Zoom = settings.Zoom;
                    break;
            }
        }
    
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }
    }
}
