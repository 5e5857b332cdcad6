// Stand-in for Infragistics.Win.UltraWinStatusBar.UltraStatusBar (Infragistics.Win assembly, not served):
// a status bar (a StatusStrip) showing its panels; date/time panels tick each second.
using System;
using System.Collections.ObjectModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
    public class UltraStatusBar : StatusStrip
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

        public class StatusPanelsCollection : Collection<UltraStatusPanel>
        {
            private readonly UltraStatusBar bar;

            internal StatusPanelsCollection(UltraStatusBar bar)
            {
                this.bar = bar;
            }

            public UltraStatusPanel this[string key]
            {
                get
                {
                    foreach (var panel in this)
                        if (string.Equals(panel.Key, key, StringComparison.OrdinalIgnoreCase))
                            return panel;
                    return null;
                }
            }

            public void AddRange(UltraStatusPanel[] panels)
            {
                foreach (var panel in panels)
                    Add(panel);
            }

            protected override void InsertItem(int index, UltraStatusPanel item)
            {
                base.InsertItem(index, item);
                bar.Items.Insert(index, item.Label);
                item.ShowTime();
            }

            protected override void RemoveItem(int index)
            {
                bar.Items.Remove(this[index].Label);
                base.RemoveItem(index);
            }
        }
    }
}
