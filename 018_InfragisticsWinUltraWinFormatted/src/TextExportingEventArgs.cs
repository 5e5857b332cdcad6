using System.ComponentModel;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	/// <summary>
	/// The writer uses Text as handlers leave it. Setting Cancel drops the run and suppresses
	/// TextExported.
	/// </summary>
	public class TextExportingEventArgs : CancelEventArgs
	{
		#region PROPERTIES

			#region Text

		private string text;

		public TextExportingEventArgs( string text )
		{
			this.text = text;
		}

		/// <summary>
		/// Indicates the text that is about to be rendered.
		/// </summary>
		public string Text
		{
			get
			{
				return this.text;
			}
            set
            {
				this.text = value;
			}
		}

			#endregion Text

		#endregion PROPERTIES
	}
}
