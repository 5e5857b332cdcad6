// Stand-in for Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class InitializeLayoutEventArgs : EventArgs
	{
		public InitializeLayoutEventArgs(UltraGridLayout layout) { Layout = layout; }

		public UltraGridLayout Layout { get; private set; }
	}
}
