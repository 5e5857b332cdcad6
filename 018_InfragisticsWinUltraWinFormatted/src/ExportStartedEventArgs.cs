using System;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	/// <summary>
	/// Raised once per string export, before parsing. A handler may replace the markup. The
	/// replacement is what gets parsed, and if parsing fails it is written as plain text.
	/// </summary>
	public class ExportStartedEventArgs : EventArgs
	{
		#region PROPERTIES

			#region FormattedText

		private string formattedText;

		public ExportStartedEventArgs( string formattedText )
		{
			this.formattedText = formattedText;
		}

		/// <summary>
		/// <para class="body">Indicates the formatted text being exported.</para>
		/// <para class="body">Setting this property allows the user a chance to alter the markup before it gets rendered by the control.</para>
		/// <para></para>
		/// <para class="body">For more information on Formatted Text please see <see cref="UltraFormattedTextEditorBase.Text">UltraFormattedTextEditorBase.Text</see>.</para>
		/// <para class="body">Please see the "FormattedText Properties" topic for details on the syntax of the Formatted Text markup.</para>
		/// </summary>
		public string FormattedText
		{
			get
			{
				return this.formattedText;
			}
			set
			{
				this.formattedText = value;
			}
		}

			#endregion PROPERTIES

		#endregion PROPERTIES
	}
}
