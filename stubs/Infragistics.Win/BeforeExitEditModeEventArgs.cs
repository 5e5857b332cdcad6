// Stand-in for Infragistics.Win.BeforeExitEditModeEventArgs (Infragistics.Win assembly, not served): an
// editor is about to leave edit mode; Cancel keeps it in edit mode.
using System.ComponentModel;

namespace Infragistics.Win
{
    public class BeforeExitEditModeEventArgs : CancelEventArgs
    {
        public BeforeExitEditModeEventArgs(bool forceExit, bool applyChanges)
        {
            ForceExit = forceExit;
            ApplyChanges = applyChanges;
        }

        public bool ForceExit { get; private set; }
        public bool ApplyChanges { get; set; }
    }
}
