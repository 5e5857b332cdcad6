// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.AnchorHorizontalAlignment, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The horizontal alignment of an anchored object.</summary>
    public enum AnchorHorizontalAlignment
    {
        None,
        Left,
        Center,
        Right,
        Inside,
        Outside
    }
}
