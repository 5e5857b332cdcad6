// Stand-in for Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class AfterRowFilterChangedEventArgs : EventArgs
	{
		public AfterRowFilterChangedEventArgs(UltraGridColumn column, ColumnFilter newColumnFilter) { Column = column; NewColumnFilter = newColumnFilter; }

		public UltraGridColumn Column { get; private set; }
		public ColumnFilter NewColumnFilter { get; private set; }
	}
}
