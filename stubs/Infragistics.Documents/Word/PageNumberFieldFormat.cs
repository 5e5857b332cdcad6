// Stand-in for Infragistics.Documents.Word.PageNumberFieldFormat (Infragistics is not served by any registry), written from its callers in this tree.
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
