// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.BulletPropertiesCollection, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The list styles of a document.</summary>
    public class BulletPropertiesCollection : System.Collections.ObjectModel.Collection<BulletProperties>
    {
        internal BulletPropertiesCollection(IUnitOfMeasurementProvider provider) { }
    }
}
