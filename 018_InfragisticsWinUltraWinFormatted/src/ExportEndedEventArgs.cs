/*
 * Empty arguments, raised once the writer has ended and closed the document.
 */
using System;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	public class ExportEndedEventArgs : EventArgs
	{
		#region CONSTRUCTORS

		public ExportEndedEventArgs()
		{}

		#endregion CONSTRUCTORS
	}
}
