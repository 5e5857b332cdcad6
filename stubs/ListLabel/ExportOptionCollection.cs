// Stand-in for List & Label's export option list: names and values that steer an export.
using System;
using System.Collections.Generic;

namespace combit.Reporting
{
    public class ExportOptionCollection
    {
        private readonly Dictionary<string, string> values = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        // A name added again takes the new value.
        public void Add(string name, string value) { values[name] = value ?? ""; }

        public void Add(LlExportOption option, string value) { Add("Export.Mail.Body", value); }

        public string this[string name]
        {
            get { string v; return values.TryGetValue(name, out v) ? v : ""; }
            set { values[name] = value ?? ""; }
        }

        public void Clear() { values.Clear(); }
    }
}
