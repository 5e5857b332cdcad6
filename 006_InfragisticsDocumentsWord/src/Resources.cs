using System.Runtime.InteropServices;
using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A class providing methods related to loading resources.
	/// </summary>
	[ComVisible( false )]
	public static class Resources
	{
		/// <summary>
		/// Returns an object which can be used to customize the resources.
		/// </summary>
		public static WordResourceCustomizer Customizer
		{
			// Shared customizer, so changes made here apply to every caller of this static class.
			get { return ResourceCustomizerLocator.Customizer; }
		}

		/// <summary>
		/// Returns the formatted resource string with the specified name.
		/// </summary>
		public static string GetString(string name, params object[] args)

		{
			// Formats with args through the shared resource helper.
			return dd.SR.GetString(name, args);
		}

		/// <summary>
		/// Returns the resource string with the specified name.
		/// </summary>
		public static string GetString(string name)
		{
			return dd.SR.GetString(name);
		}

		/// <summary>
		/// Returns the resource object with the specified name.
		/// </summary>
		public static object GetObject(string name)
		{
			return dd.SR.GetObject(name);
		}
	}
}
