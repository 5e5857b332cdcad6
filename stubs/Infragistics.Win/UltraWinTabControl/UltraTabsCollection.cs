// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTabsCollection (Infragistics.Win assembly, not
// served): the tabs of an UltraTabControl, by index or key.
using System;
using System.Collections;
using System.Collections.ObjectModel;

namespace Infragistics.Win.UltraWinTabControl
{
    /// <summary>
    /// Holds the tabs of one UltraTabControl and finds them by key regardless of case. Each insert,
    /// removal or clear first sets or clears the tab's Control, then calls TabsChanged on the
    /// control.
    /// </summary>
    public class UltraTabsCollection : Collection<UltraTab>
    {
        private readonly UltraTabControl control;

        internal UltraTabsCollection(UltraTabControl control)
        {
            this.control = control;
        }

        public UltraTab this[string key]
        {
            get
            {
                foreach (var tab in this)
                    if (string.Equals(tab.Key, key, StringComparison.OrdinalIgnoreCase))
                        return tab;
                throw new ArgumentException("Kein Tab mit dem Schlüssel " + key, "key");
            }
        }

        public bool Exists(string key)
        {
            foreach (var tab in this)
                if (string.Equals(tab.Key, key, StringComparison.OrdinalIgnoreCase))
                    return true;
            return false;
        }

        public UltraTab Add(string key, string text)
        {
            var tab = new UltraTab(key, text);
            Add(tab);
            return tab;
        }

        public void AddRange(UltraTab[] tabs)
        {
            foreach (var tab in tabs)
                Add(tab);
        }

        public new TabEnumerator GetEnumerator()
        {
            return new TabEnumerator(this);
        }

        protected override void InsertItem(int index, UltraTab item)
        {
            base.InsertItem(index, item);
            item.Control = control;
            control.TabsChanged();
        }

        protected override void RemoveItem(int index)
        {
            this[index].Control = null;
            base.RemoveItem(index);
            control.TabsChanged();
        }

        protected override void ClearItems()
        {
            foreach (var tab in this)
                tab.Control = null;
            base.ClearItems();
            control.TabsChanged();
        }

        public class TabEnumerator : IEnumerator
        {
            private readonly UltraTabsCollection tabs;
            private int index = -1;

            public TabEnumerator(UltraTabsCollection tabs)
            {
                this.tabs = tabs;
            }

            public UltraTab Current { get { return tabs[index]; } }
            object IEnumerator.Current { get { return Current; } }

            public bool MoveNext()
            {
                return ++index < tabs.Count;
            }

            public void Reset()
            {
                index = -1;
            }
        }
    }
}
