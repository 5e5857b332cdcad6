// Stand-in for Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class AfterSelectChangeEventArgs : EventArgs
	{
		public AfterSelectChangeEventArgs(Type type) { Type = type; }

		public Type Type { get; private set; }
	}
}
