// Stand-in for Infragistics.Win.UltraWinEditors.EditorButtonEventArgs (Infragistics.Win assembly, not served).
using System;

namespace Infragistics.Win.UltraWinEditors
{
    public class EditorButtonEventArgs : EventArgs
    {
        public EditorButtonEventArgs(EditorButtonBase button)
        {
            Button = button;
        }

        public EditorButtonBase Button { get; private set; }
    }
}
