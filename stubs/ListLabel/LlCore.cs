// Stand-in for List & Label's low-level API object: keeps the options set on it.
using System.Collections.Generic;

namespace combit.Reporting
{
    public class LlCore
    {
        internal readonly Dictionary<LlOption, object> Options = new Dictionary<LlOption, object>();

        public void LlSetOption(LlOption option, object value) { Options[option] = value; }
    }
}
