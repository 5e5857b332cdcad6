// Stand-in for Infragistics.Win.UltraWinGrid.CancelableRowEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class CancelableRowEventArgs : CancelEventArgs
	{
		public CancelableRowEventArgs(UltraGridRow row) { Row = row; }

		public UltraGridRow Row { get; private set; }
	}
}
