// Stand-in for Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs (Infragistics.Win assembly, not served).
using System;

namespace Infragistics.Win.UltraWinTabControl
{
    public class ActiveTabChangedEventArgs : EventArgs
    {
        public ActiveTabChangedEventArgs(UltraTab tab)
        {
            Tab = tab;
        }

        public UltraTab Tab { get; private set; }
    }
}
