// Stand-in for Infragistics.Win.UltraWinGrid.ErrorEventArgs (Infragistics is not served): event data of the grid.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class ErrorEventArgs : CancelEventArgs
	{
		public ErrorEventArgs(string errorText) { ErrorText = errorText; }

		public string ErrorText { get; set; }
	}
}
