// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTabControlBase (Infragistics.Win assembly, not
// served): the base of the tab controls.
namespace Infragistics.Win.UltraWinTabControl
{
    public abstract class UltraTabControlBase : UltraControlBase
    {
    }
}
