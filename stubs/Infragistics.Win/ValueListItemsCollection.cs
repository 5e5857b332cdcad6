// Stand-in for Infragistics.Win.ValueListItemsCollection (Infragistics.Win assembly, not served): the
// entries of a value list; its owner shows each change.
using System;
using System.Collections.ObjectModel;

namespace Infragistics.Win
{
    /// <summary>
    /// Raises Changed after each insert, removal, replacement or clear. IndexOf matches DataValue
    /// through ValueList.SameValue and gives -1 when nothing matches.
    /// </summary>
    public class ValueListItemsCollection : Collection<ValueListItem>
    {
        internal event EventHandler Changed;

        public new ValueListItem Add(ValueListItem item)
        {
            base.Add(item);
            return item;
        }

        public ValueListItem Add(object dataValue)
        {
            return Add(new ValueListItem(dataValue));
        }

        public ValueListItem Add(object dataValue, string displayText)
        {
            return Add(new ValueListItem(dataValue, displayText));
        }

        public void AddRange(ValueListItem[] items)
        {
            foreach (var item in items)
                base.Add(item);
        }

        /// <summary>The entries as an array.</summary>
        public object[] All
        {
            get
            {
                var all = new object[Count];
                for (int i = 0; i < Count; i++) all[i] = this[i];
                return all;
            }
        }

        public void Remove(int index)
        {
            RemoveAt(index);
        }

        public int IndexOf(object dataValue)
        {
            for (int i = 0; i < Count; i++)
                if (ValueList.SameValue(this[i].DataValue, dataValue))
                    return i;
            return -1;
        }

        protected override void InsertItem(int index, ValueListItem item)
        {
            base.InsertItem(index, item);
            Changed?.Invoke(this, EventArgs.Empty);
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            Changed?.Invoke(this, EventArgs.Empty);
        }

        protected override void SetItem(int index, ValueListItem item)
        {
            base.SetItem(index, item);
            Changed?.Invoke(this, EventArgs.Empty);
        }

        protected override void ClearItems()
        {
            base.ClearItems();
            Changed?.Invoke(this, EventArgs.Empty);
        }
    }
}
