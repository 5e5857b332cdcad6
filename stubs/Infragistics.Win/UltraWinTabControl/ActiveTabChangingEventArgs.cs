// Stand-in for Infragistics.Win.UltraWinTabControl.ActiveTabChangingEventArgs (Infragistics.Win assembly,
// not served): Tab is the tab about to become active; Cancel keeps the old one.
namespace Infragistics.Win.UltraWinTabControl
{
    public class ActiveTabChangingEventArgs : CancelableTabEventArgs
    {
        public ActiveTabChangingEventArgs(UltraTab tab) : base(tab)
        {
        }
    }
}
