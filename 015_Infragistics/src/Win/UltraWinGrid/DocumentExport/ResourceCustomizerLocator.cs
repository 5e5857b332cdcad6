using Infragistics.Shared;
using System.Resources;

namespace Infragistics.Win.UltraWinGrid.DocumentExport
{
	/// <summary>
	/// Class that gains access to the <see cref="ResourceCustomizer"/>
	/// </summary>
	internal class ResourceCustomizerLocator
	{
		//This contains the actual instance of the resource customizer for this product
		internal readonly static ResourceCustomizer Customizer = new ResourceCustomizer();
	}
}
