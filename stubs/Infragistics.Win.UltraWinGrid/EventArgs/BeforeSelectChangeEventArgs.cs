// Stand-in for Infragistics.Win.UltraWinGrid.BeforeSelectChangeEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class BeforeSelectChangeEventArgs : CancelEventArgs
	{
		public BeforeSelectChangeEventArgs(Type type, Selected newSelections) { Type = type; NewSelections = newSelections; }

		public Type Type { get; private set; }
		public Selected NewSelections { get; private set; }
	}
}
