// Stand-in for Infragistics.Win.UltraWinGrid.BandEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class BandEventArgs : EventArgs
	{
		public BandEventArgs(UltraGridBand band) { Band = band; }

		public UltraGridBand Band { get; private set; }
	}
}
