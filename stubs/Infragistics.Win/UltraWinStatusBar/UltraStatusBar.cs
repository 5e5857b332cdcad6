// Stand-in for Infragistics.Win.UltraWinStatusBar.UltraStatusBar (Infragistics.Win assembly, not served):
// a status bar (a StatusStrip) showing its panels; date/time panels tick each second.
using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
    public class UltraStatusBar : StatusStrip, System.ComponentModel.ISupportInitialize
    {
        private readonly StatusPanelsCollection panels;
        private readonly Timer clock = new Timer { Interval = 1000 };

        public UltraStatusBar()
        {
            panels = new StatusPanelsCollection(this);
            clock.Tick += (s, e) =>
            {
                foreach (var panel in panels) panel.ShowTime();
            };
            clock.Start();
        }

        public StatusPanelsCollection Panels { get { return panels; } }

        public DefaultableBoolean SizeGripVisible
        {
            get { return SizingGrip ? DefaultableBoolean.True : DefaultableBoolean.False; }
            set { SizingGrip = value != DefaultableBoolean.False; }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) clock.Dispose();
            base.Dispose(disposing);
        }
    
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }
    }
}
