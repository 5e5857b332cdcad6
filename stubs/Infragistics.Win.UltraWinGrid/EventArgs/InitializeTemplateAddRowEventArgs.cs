// Stand-in for Infragistics.Win.UltraWinGrid.InitializeTemplateAddRowEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class InitializeTemplateAddRowEventArgs : EventArgs
	{
		public InitializeTemplateAddRowEventArgs(UltraGridRow templateAddRow) { TemplateAddRow = templateAddRow; }

		public UltraGridRow TemplateAddRow { get; private set; }
	}
}
