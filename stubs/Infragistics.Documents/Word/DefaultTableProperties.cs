// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.DefaultTableProperties, written from its callers in this tree.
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
