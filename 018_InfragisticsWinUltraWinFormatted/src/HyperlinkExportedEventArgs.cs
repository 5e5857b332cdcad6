/*
 * Read-only arguments raised after a hyperlink is written, holding its display text, as
 * TextExporting-style handlers on HyperlinkExporting may have changed it, not its URL.
 */
using System;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	public class HyperlinkExportedEventArgs : EventArgs
	{
		#region PROPERTIES

			#region Url

		private string hyperlink;

		/// <summary>
		/// Indicates the exported Hyperlink.
		/// </summary>
		public string Hyperlink
		{
			get
			{
                return this.hyperlink;
			}
		}
		public HyperlinkExportedEventArgs( string hyperlink )
		{
            this.hyperlink = hyperlink;
		}
            #endregion Url

        #endregion PROPERTIES
	}
}
