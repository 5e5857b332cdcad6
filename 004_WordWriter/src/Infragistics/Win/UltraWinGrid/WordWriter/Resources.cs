using Infragistics.Win;
using Infragistics.Win.UltraWinGrid.WordWriter;
using System.Text;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGrid.WordWriter
{
	/// <summary>
	/// Infragistics.Win.UltraWinGrid.WordWriter.Resources
	/// </summary>
	/// <remarks>
	/// <para class="body">Stores localizable strings that are associated with a Infragistics.Win.UltraWinGrid.WordWriter object.</para>
	/// </remarks>
	public class Resources
	{
		#region Public methods

		/// <summary>Gets the customizer that allows the localized strings to be replaced at runtime.</summary>
		public static Infragistics.Shared.ResourceCustomizer Customizer
		{
			// Replacements made through this customizer affect the strings returned by the
			// GetString and GetObject methods below.
			get { return ResourceCustomizerLocator.Customizer; }
		}

		/// <summary>Retrieves a localized string for the current culture, formatting it with the provided arguments.</summary>
		public static string GetString(string name, params object[] args)
		{
			// Formatting the string with args is left entirely to SR.GetString.
			return Infragistics.Shared.SR.GetString(name, args);
		}


		/// <summary>Retrieves a localized string for the current culture.</summary>
		public static string GetString(string name)
		{
			return Infragistics.Shared.SR.GetString(name);
		}

		/// <summary>Retrieves a localized object for the current culture.</summary>
		public static object GetObject(string name)
		{
			return Infragistics.Shared.SR.GetObject(name);
		}

		#endregion //Public Methods
	}//Resources
}
