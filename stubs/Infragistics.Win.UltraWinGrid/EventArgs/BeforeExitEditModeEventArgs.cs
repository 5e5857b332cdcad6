// Stand-in for Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class BeforeExitEditModeEventArgs : CancelEventArgs
	{
		public BeforeExitEditModeEventArgs(bool cancellingEditOperation) { CancellingEditOperation = cancellingEditOperation; }

		public bool CancellingEditOperation { get; private set; }
	}
}
