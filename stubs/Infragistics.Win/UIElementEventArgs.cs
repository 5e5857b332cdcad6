// Stand-in for Infragistics.Win.UIElementEventArgs (Infragistics.Win assembly, not served).
using System;

namespace Infragistics.Win
{
    public class UIElementEventArgs : EventArgs
    {
        public UIElementEventArgs(UIElement element)
        {
            Element = element;
        }

        public UIElement Element { get; private set; }
    }
}
