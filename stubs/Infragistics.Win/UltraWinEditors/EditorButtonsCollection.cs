// Stand-in for Infragistics.Win.UltraWinEditors.EditorButtonsCollection (Infragistics.Win assembly, not
// served): the buttons on one side of an editor; the editor shows them when the list changes.
using System;
using System.Collections.ObjectModel;

namespace Infragistics.Win.UltraWinEditors
{
    public class EditorButtonsCollection : Collection<EditorButtonBase>
    {
        internal event EventHandler Changed;

        public EditorButtonBase this[string key]
        {
            get
            {
                foreach (var button in this)
                    if (string.Equals(button.Key, key, StringComparison.OrdinalIgnoreCase))
                        return button;
                return null;
            }
        }

        public void AddRange(EditorButtonBase[] buttons)
        {
            foreach (var button in buttons)
                Add(button);
        }

        protected override void InsertItem(int index, EditorButtonBase item)
        {
            base.InsertItem(index, item);
            Changed?.Invoke(this, EventArgs.Empty);
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            Changed?.Invoke(this, EventArgs.Empty);
        }

        protected override void ClearItems()
        {
            base.ClearItems();
            Changed?.Invoke(this, EventArgs.Empty);
        }
    }
}
