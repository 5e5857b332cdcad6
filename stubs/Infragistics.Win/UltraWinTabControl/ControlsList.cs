// Part of the Infragistics.Win stand-in: a list of controls (a tab control's shared controls, a tab's
// excluded shared controls).
using System;
using System.Collections.ObjectModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabControl
{
    public class ControlsList : Collection<Control>
    {
        internal event EventHandler Changed;

        protected override void InsertItem(int index, Control item)
        {
            base.InsertItem(index, item);
            Changed?.Invoke(this, EventArgs.Empty);
        }

        public void AddRange(Control[] controls)
        {
            foreach (var control in controls)
                if (!Contains(control))
                    Add(control);
        }
    }
}
