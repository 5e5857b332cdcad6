// Stand-in for Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class BeforeRowInsertEventArgs : CancelEventArgs
	{
		public BeforeRowInsertEventArgs(UltraGridBand band, UltraGridRow parentRow) { Band = band; ParentRow = parentRow; }

		public UltraGridBand Band { get; private set; }
		public UltraGridRow ParentRow { get; private set; }
	}
}
