// Stand-in for Infragistics.Win.UltraWinGrid.CancelableCellEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class CancelableCellEventArgs : CancelEventArgs
	{
		public CancelableCellEventArgs(UltraGridCell cell, object newValue) { Cell = cell; NewValue = newValue; }

		public UltraGridCell Cell { get; private set; }
		public object NewValue { get; private set; }
	}
}
