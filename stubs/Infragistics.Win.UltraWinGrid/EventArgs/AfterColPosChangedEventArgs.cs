// Stand-in for Infragistics.Win.UltraWinGrid.AfterColPosChangedEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class AfterColPosChangedEventArgs : EventArgs
	{
		public AfterColPosChangedEventArgs(ColumnHeader[] columnHeaders) { ColumnHeaders = new ReadOnlyCollection<ColumnHeader>(columnHeaders); }

		public ReadOnlyCollection<ColumnHeader> ColumnHeaders { get; private set; }
	}
}
