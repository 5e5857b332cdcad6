using System;

namespace Infragistics.Win.UltraWinMaskedEdit
{
	/// <summary>
	/// Event argument for the InvalidChar event.
	/// </summary>
	public class InvalidCharEventArgs : EventArgs
	{
		/// <summary>
		/// The char.
		/// </summary>
		char c;
		/// <summary>
		/// The display char.
		/// </summary>
		DisplayCharBase dc;

		/// <summary>
		/// Internal constructor. Creates a new InvalidCharEventArgs instance.
		/// </summary>
		/// <param name="c">The char.</param>
		/// <param name="dc">The display char.</param>
		internal InvalidCharEventArgs(char c, DisplayCharBase dc)
		{
			// The typed char and the display char it was rejected for; dc is stored as given and
			// may be null.
			this.c = c;
			this.dc = dc;
		}

		/// <summary>
		/// Returns the char.
		/// </summary>
		public char Char
		{
			get
			{
				return this.c;
			}
		}

		/// <summary>
		/// Returns the display char.
		/// </summary>
		public DisplayCharBase DisplayChar
		{
			get
			{
				return this.dc;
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
