// Stand-in for Infragistics.Win.UltraWinGrid.InitializeRowEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class InitializeRowEventArgs : EventArgs
	{
		public InitializeRowEventArgs(UltraGridRow row, bool reInitialize) { Row = row; ReInitialize = reInitialize; }

		public UltraGridRow Row { get; private set; }
		public bool ReInitialize { get; private set; }
	}
}
