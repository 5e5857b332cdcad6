// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.AnchorTextWrapping, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>How text flows around an anchored object.</summary>
    public enum AnchorTextWrapping
    {
        Around,
        TopAndBottom,
        InFrontOfText,
        BehindText
    }
}
