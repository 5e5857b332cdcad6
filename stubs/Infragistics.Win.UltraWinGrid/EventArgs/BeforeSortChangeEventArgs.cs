// Stand-in for Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class BeforeSortChangeEventArgs : CancelEventArgs
	{
		public BeforeSortChangeEventArgs(UltraGridBand band, SortedColumnsCollection sortedColumns) { Band = band; SortedColumns = sortedColumns; }

		public UltraGridBand Band { get; private set; }
		public SortedColumnsCollection SortedColumns { get; private set; }
	}
}
