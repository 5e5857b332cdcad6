// Stand-in for Infragistics.Win.UltraWinGrid.CellEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class CellEventArgs : EventArgs
	{
		public CellEventArgs(UltraGridCell cell) { Cell = cell; }

		public UltraGridCell Cell { get; private set; }
	}
}
