// Stand-in for Infragistics.Win.UltraWinGrid.Resources (Infragistics is not served): the customizer of the
// grid's texts (the same one the word writer and SR of this assembly use).
namespace Infragistics.Win.UltraWinGrid
{
	public class Resources
	{
		public static Infragistics.Shared.ResourceCustomizer Customizer
		{
			get { return global::ResourceCustomizerLocator.Customizer; }
		}
	}
}
