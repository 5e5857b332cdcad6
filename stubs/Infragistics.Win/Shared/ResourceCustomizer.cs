// Stand-in for Infragistics.Shared.ResourceCustomizer (Infragistics assembly, not served): strings the
// program puts in place of the library's own resource strings, by resource name.
using System.Collections.Generic;

namespace Infragistics.Shared
{
    public class ResourceCustomizer
    {
        private readonly Dictionary<string, string> strings = new Dictionary<string, string>();

        public void SetCustomizedString(string name, string value)
        {
            if (value == null) strings.Remove(name);
            else strings[name] = value;
        }

        /// <summary>The string put in place of the resource, or null where none is.</summary>
        public string GetCustomizedString(string name)
        {
            string value;
            return strings.TryGetValue(name, out value) ? value : null;
        }
    }
}
