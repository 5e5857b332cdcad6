// Part of the Infragistics.Win.UltraWinGrid stand-in (Infragistics is not served): the string loader of this
// assembly. A string the program customized wins; else the embedded strings resource; else the name itself.
using System.Globalization;
using System.Resources;

namespace Infragistics.Shared
{
	internal sealed class SR
	{
		private static readonly ResourceManager Resources = new ResourceManager("Infragistics.Win.UltraWinGrid.strings", typeof(SR).Assembly);

		public static string GetString(string name)
		{
			string s = global::ResourceCustomizerLocator.Customizer.GetCustomizedString(name);
			if (s != null) return s;
			try { s = Resources.GetString(name, CultureInfo.CurrentUICulture); }
			catch (MissingManifestResourceException) { }
			return s ?? name;
		}

		public static string GetString(string name, params object[] args)
		{
			string s = GetString(name);
			return args == null || args.Length == 0 ? s : string.Format(CultureInfo.CurrentCulture, s, args);
		}

		public static object GetObject(string name)
		{
			try { return Resources.GetObject(name, CultureInfo.CurrentUICulture); }
			catch (MissingManifestResourceException) { return null; }
		}
	}
}
