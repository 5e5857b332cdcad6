// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.ParagraphContent, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>The base of the things a paragraph holds: text runs, hyperlinks, pictures, shapes, fields.</summary>
    public abstract class ParagraphContent
    {
        internal ParagraphContent(IUnitOfMeasurementProvider provider) { Provider = provider; }
        internal IUnitOfMeasurementProvider Provider { get; private set; }
        internal void InitUnitOfMeasurementProvider(IUnitOfMeasurementProvider provider) { Provider = provider; }
    }
}
