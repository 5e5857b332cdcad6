// Stand-in for Infragistics.Shared.ResourceCustomizer (Infragistics is not served): strings the program sets
// in place of a library's own texts (German captions); SR asks it first.
using System.Collections.Generic;

namespace Infragistics.Shared
{
	public class ResourceCustomizer
	{
		private readonly Dictionary<string, string> strings = new Dictionary<string, string>();

		public void SetCustomizedString(string name, string customizedValue)
		{
			if (customizedValue == null) strings.Remove(name);
			else strings[name] = customizedValue;
		}

		public string GetCustomizedString(string name)
		{
			string s;
			return strings.TryGetValue(name, out s) ? s : null;
		}
	}
}
