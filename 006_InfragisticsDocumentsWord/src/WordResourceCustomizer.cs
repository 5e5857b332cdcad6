using System;
using System.Runtime.InteropServices;
using System.Collections;


namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A class which provides a central location which can be used by one or more applications to customize strings which may be displayed to the end user.
	/// </summary>
	[ComVisible( false )]
	public sealed class WordResourceCustomizer
	{
		/// <summary>
		/// Created lazily; stays null until the first lookup or set, so reset-all on a fresh
		/// instance does nothing.
		/// </summary>
		private Hashtable customizedStrings;

		/// <summary>
		/// Constructor.
		/// </summary>
		public WordResourceCustomizer()
		{
		}

		private Hashtable CustomizedStrings
		{
			get
			{
				if ( customizedStrings == null )
				{
					customizedStrings = new Hashtable();
				}

				return customizedStrings;
			}
		}

		/// <summary>
		/// Returns the customized string for the specified string ID.
		/// </summary>
		/// <param name="name">The name of the string whose customized value is desired.</param>
		/// <returns>A customized string or a null reference if the string has not been customized via the SetCustomizedString method.</returns>
		/// <seealso cref="SetCustomizedString"/>
		/// <seealso cref="ResetCustomizedString"/>
        public string GetCustomizedString( string name )
		{
			// A missing name yields null, the same result as a name never customized.
			if ( CustomizedStrings.Contains( name ) )
			{
				return CustomizedStrings[ name ] as string;
			}

			return null;
		}

        /// <summary>
        /// Removes any customizations that are in place.
        /// </summary>
        public void ResetAllCustomizedStrings()
        {
            // Checks the field rather than the property so resetting never allocates the table.
            if ( this.customizedStrings != null )
                this.customizedStrings.Clear();
        }

		/// <summary>
		/// Removes any customized strings in place for the specified name.
		/// </summary>
		/// <param name="name">The string ID whose customized value you would like to reset.</param>
		/// <seealso cref="SetCustomizedString"/>
		/// <seealso cref="GetCustomizedString"/>
        public void ResetCustomizedString( string name )
		{
			// Passing null removes the entry and adds nothing back.
			this.SetCustomizedString( name, null );
		}

		/// <summary>
		/// Provides a customized version of the specified resource string.
		/// </summary>
		/// <param name="name">The name of the resource string whose value will be customized.</param>
		/// <param name="customizedText">The customized text to be returned when a call to <see cref="GetCustomizedString"/> for the specified <paramref name="name"/>.</param>
		/// <seealso cref="GetCustomizedString"/>
		/// <seealso cref="ResetCustomizedString"/>
		public void SetCustomizedString( string name, string customizedText )
		{
			// Remove then Add, because Hashtable.Add throws on a duplicate key; a null text leaves
			// the name uncustomized.
			if ( CustomizedStrings.Contains( name ) )
			{
				CustomizedStrings.Remove( name );
			}

			if ( customizedText != null )
			{
				CustomizedStrings.Add( name, customizedText );
			}
		}
	}
}
