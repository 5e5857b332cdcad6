/*
 * Empty arguments, raised after content is written, even when the parsed text is empty.
 */
using System;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	public class ExportEndingEventArgs : EventArgs
	{
		#region CONSTRUCTORS

		public ExportEndingEventArgs()
		{}

		#endregion CONSTRUCTORS
	}
}
