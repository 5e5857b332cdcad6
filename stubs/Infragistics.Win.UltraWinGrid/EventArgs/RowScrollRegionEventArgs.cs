// Stand-in for Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class RowScrollRegionEventArgs : EventArgs
	{

	}
}
