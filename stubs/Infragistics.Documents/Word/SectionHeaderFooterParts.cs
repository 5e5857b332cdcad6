// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.SectionHeaderFooterParts, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The header and footer parts of a section.</summary>
    [Flags]
    public enum SectionHeaderFooterParts
    {
        None = 0,
        HeaderAllPages = 1,
        HeaderFirstPageOnly = 2,
        FooterAllPages = 4,
        FooterFirstPageOnly = 8
    }
}
