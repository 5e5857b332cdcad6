// Stand-in for Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class BeforeColumnChooserDisplayedEventArgs : CancelEventArgs
	{

	}
}
