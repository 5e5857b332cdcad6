using System.ComponentModel;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	/// <summary>
	/// Raised for each text link. After the handlers run, the writer reads the address, display
	/// text and tooltip back, so any edits to them are what get written. Setting Cancel skips the
	/// link.
	/// </summary>
	public class HyperlinkExportingEventArgs : CancelEventArgs
	{
		#region PROPERTIES

			#region HyperLinkDisplayText

		private string url;
		private string hyperlinkDisplayText;
		private string toolTip;

		/// <summary>
		/// The values start as the anchor's address, its first child's text and its resolved title.
		/// </summary>
		public HyperlinkExportingEventArgs( string url, string hyperlinkDisplayText, string toolTip )
		{
			this.url = url;
			this.hyperlinkDisplayText = hyperlinkDisplayText;
			this.toolTip = toolTip;
		}

		/// <summary>
		/// Indicates the text that is about to be rendered as a hyperlink.
		/// </summary>
		public string HyperlinkDisplayText
		{
			get
			{
				return this.hyperlinkDisplayText;
			}
			set
			{
				this.hyperlinkDisplayText = value;
			}
		}

			#endregion HyperlinkDisplayText

			#region Url

		/// <summary>
		/// Indicates the URL to be used for a <see cref="T:Infragistics.Win.UltraWinFormattedText.WordWriter.UltraFormattedTextWordWriter">UltraFormattedTextWordWriter</see> hyperlink being exported.
		/// </summary>
		public string Url
		{
			get
			{
				return this.url;
			}
            set
            {
				this.url = value;
			}
		}

			#endregion Url

			#region ToolTip

		/// <summary>
		/// Indicates the ToolTip to be used for a <see cref="T:Infragistics.Win.UltraWinFormattedText.WordWriter.UltraFormattedTextWordWriter">UltraFormattedTextWordWriter</see> hyperlink being exported.
		/// </summary>
		public string Tooltip
		{
			get
			{
				return this.toolTip;
			}
            set
            {
				this.toolTip = value;
			}
		}

			#endregion ToolTip

		#endregion PROPERTIES
	}
}
