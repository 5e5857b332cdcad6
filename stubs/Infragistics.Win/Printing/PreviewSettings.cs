// Stand-in for Infragistics.Win.Printing.PreviewSettings (Infragistics.Win assembly, not served): the zoom
// of a print preview (a factor, or a mode fitting the page to the control).
using System;

namespace Infragistics.Win.Printing
{
    public class PreviewSettings
    {
        private double zoom = 1;
        private ZoomMode zoomMode;

        internal event EventHandler Changed;

        public double Zoom
        {
            get { return zoom; }
            set { zoom = value; zoomMode = ZoomMode.Standard; Changed?.Invoke(this, EventArgs.Empty); }
        }

        public ZoomMode ZoomMode
        {
            get { return zoomMode; }
            set { zoomMode = value; Changed?.Invoke(this, EventArgs.Empty); }
        }
    }
}
