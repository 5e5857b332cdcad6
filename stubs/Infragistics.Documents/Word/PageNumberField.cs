// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.PageNumberField, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>The page number, in a header or footer.</summary>
    public class PageNumberField : ParagraphContent
    {
        internal PageNumberField(IUnitOfMeasurementProvider provider, PageNumberFieldFormat format) : base(provider) { Format = format; }
        public PageNumberFieldFormat Format { get; set; }
        public Font Font { get; set; }
    }
}
