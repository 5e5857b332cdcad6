// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage (Infragistics.Win assembly,
// not served): the page holding the controls shown on every tab; the tab control moves them onto the
// page of the tab shown.
namespace Infragistics.Win.UltraWinTabControl
{
    public class UltraTabSharedControlsPage : UltraTabPageControl
    {
    }
}
