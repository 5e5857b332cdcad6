// Stand-in for Infragistics.Documents.Word.DefaultTableProperties (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The defaults of the document's tables.</summary>
    public class DefaultTableProperties : TableProperties
    {
        internal DefaultTableProperties(IUnitOfMeasurementProvider provider) : base(provider) { }
    }
}
