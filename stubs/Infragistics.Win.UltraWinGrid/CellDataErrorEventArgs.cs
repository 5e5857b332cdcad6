// Stand-in for Infragistics.Win.UltraWinGrid.CellDataErrorEventArgs (Infragistics is not served): a value the
// user typed could not be put into the cell's data; RaiseErrorEvent False keeps the grid's Error event quiet.
using System;

namespace Infragistics.Win.UltraWinGrid
{
	public class CellDataErrorEventArgs : EventArgs
	{
		public bool RaiseErrorEvent { get; set; } = true;
	}
}
