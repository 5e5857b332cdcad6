using Infragistics.Shared;

namespace Infragistics.Win.UltraWinFormattedText.WordWriter
{
	/// <summary>
	/// A utility class for looking up resources.
	/// </summary>
	public class Resources
	{
		#region GetFormatString
		/// <summary>
        /// <para class="body">Gets the string with the specified key from the Resource file.</para>
        /// </summary>
        /// <param name="name"><para class="body">The key in the resource file.</para></param>
        /// <param name="args"><para class="body">Additional arguments to pass to format the string loaded from the resource file.</para></param>
		/// <returns></returns>
        public static string GetString( string name, params object[] args )
		{
			// Looks the key up through the shared resource loader and applies the arguments in the
			// same call.
			return Infragistics.Shared.SR.GetString(name, args);
		}

		/// <summary>
        /// <para class="body">Gets the string with the specified key from the Resource file.</para>
        /// </summary>
        /// <param name="name"><para class="body">The key in the resource file.</para></param>
        /// <returns></returns>
        public static string GetString( string name)
		{
			// Same lookup with no formatting arguments.
			return Infragistics.Shared.SR.GetString(name);
		}
        #endregion //GetFormatString

        #region Customizer
        /// <summary>
		/// Gets the <see cref="Infragistics.Shared.ResourceCustomizer"/> object for modifying resources.
        /// </summary>
		public static Infragistics.Shared.ResourceCustomizer Customizer
		{
			get 
			{
				// Always returns the single customizer held by ResourceCustomizerLocator, so
				// changes made through it apply to every caller in this assembly.
				return ResourceCustomizerLocator.Customizer;
			}
		}
		#endregion //Customizer

		#region GetObject

		/// <summary>
		/// Gets an object.
		/// </summary>
		/// <param name="name">The name of the object to locate.</param>
		public static object GetObject(string name)
		{
			// Returns the stored resource object. Callers cast it themselves.
			return Infragistics.Shared.SR.GetObject(name);
		}
		#endregion //GetObject
	}
}
