// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.PageNumberFieldFormat, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The number style of a page number field.</summary>
    public enum PageNumberFieldFormat
    {
        Decimal,
        RomanLower,
        RomanUpper
    }
}
