// Stand-in for List & Label's field list: the single values handed to a report.
using System.Collections.Generic;

namespace combit.Reporting
{
    public class FieldCollection
    {
        internal readonly Dictionary<string, object> Values = new Dictionary<string, object>();

        public void Add(string name, object value) { Values[name] = value; }

        public void Clear() { Values.Clear(); }
    }
}
