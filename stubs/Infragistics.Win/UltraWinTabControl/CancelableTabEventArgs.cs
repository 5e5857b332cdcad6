// Stand-in for Infragistics.Win.UltraWinTabControl.CancelableTabEventArgs (Infragistics.Win assembly, not served).
using System.ComponentModel;

namespace Infragistics.Win.UltraWinTabControl
{
    public class CancelableTabEventArgs : CancelEventArgs
    {
        public CancelableTabEventArgs(UltraTab tab)
        {
            Tab = tab;
        }

        public UltraTab Tab { get; private set; }
    }
}
