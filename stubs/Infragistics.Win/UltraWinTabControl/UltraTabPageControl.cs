// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTabPageControl (Infragistics.Win assembly, not
// served): the page of one tab; it holds the tab's controls.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabControl
{
    public class UltraTabPageControl : Panel
    {
        public UltraTab Tab
        {
            get
            {
                var tabControl = Parent as UltraTabControl;
                if (tabControl != null)
                    foreach (var tab in tabControl.Tabs)
                        if (tab.TabPage == this)
                            return tab;
                return null;
            }
        }
    }
}
