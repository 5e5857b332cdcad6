/*
 * Holds one static read-only resource customizer, created once and shared by every caller using
 * this class.
 */
namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
	internal class ResourceCustomizerLocator
	{
        public ResourceCustomizerLocator()
        {

        }

		internal readonly static Shared.ResourceCustomizer Customizer = new Shared.ResourceCustomizer();
	}
}
