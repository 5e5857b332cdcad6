/*
 * Read-only arguments raised after a text run is written, holding the text as TextExporting
 * handlers left it.
 */
using System;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	public class TextExportedEventArgs : EventArgs
	{
		#region PROPERTIES

			#region Text

		private string text;

		/// <summary>
		/// Indicates the text that has been exported.
		/// </summary>
		public string Text
		{
			get
			{
                return this.text;
			}
        }
        public TextExportedEventArgs( string text )
		{
            this.text = text;	
        }

			#endregion Text

		#endregion PROPERTIES
	}
}
