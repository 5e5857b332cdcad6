// Stand-in for Infragistics.Win.UltraWinGrid.RowEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class RowEventArgs : EventArgs
	{
		public RowEventArgs(UltraGridRow row) { Row = row; }

		public UltraGridRow Row { get; private set; }
	}
}
