// Stand-in for Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class DoubleClickRowEventArgs : RowEventArgs
	{
		public DoubleClickRowEventArgs(UltraGridRow row) : base(row) { }
	}
}
