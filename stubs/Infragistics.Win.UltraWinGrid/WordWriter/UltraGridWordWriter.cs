// Stand-in for Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter (Infragistics is not served; the
// fragment's own writer needs the whole internal export engine): the component the screens place on a form;
// they call none of its members.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid.WordWriter
{
	public class UltraGridWordWriter : Component
	{
		public UltraGridWordWriter(IContainer container)
		{
			if (container != null) container.Add(this);
		}
	}
}
