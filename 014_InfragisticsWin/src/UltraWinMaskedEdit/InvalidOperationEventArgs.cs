using System;

namespace Infragistics.Win.UltraWinMaskedEdit
{
	/// <summary>
	/// Event argument for the InvalidOperationError event.
	/// </summary>
	public class InvalidOperationEventArgs : EventArgs
	{
		/// <summary>
		/// The exception message.
		/// </summary>
		private string message;

		/// <summary>
		/// Internal constructor. Creates a new InvalidOperationEventArgs instance.
		/// </summary>
		/// <param name="message">The exception message.</param>
		internal InvalidOperationEventArgs(string message)
		{
			this.message = message;
		}

		/// <summary>
		/// Returns the exception message.
		/// </summary>
		public string Message
		{
			get
			{
				// Never returns null; a null message is given as an empty string.
				return message ?? string.Empty;
			}
		}

		/// <summary>
		/// Specifies whether the control should beep.
		/// </summary>
		private bool beep = true;
		/// <summary>
		/// Specifies whether the control should beep.
		/// </summary>
		public bool Beep
		{
			get
			{
				return this.beep;
			}
			set
			{
				this.beep = value;
			}
		}
	}
}
