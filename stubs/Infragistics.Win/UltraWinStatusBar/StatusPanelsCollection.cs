// Stand-in for the panels collection of Infragistics.Win.UltraWinStatusBar.UltraStatusBar (Infragistics.Win
// assembly, not served): the panels by index or key; each one added is shown on the bar.
using System;
using System.Collections.ObjectModel;

namespace Infragistics.Win.UltraWinStatusBar
{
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
