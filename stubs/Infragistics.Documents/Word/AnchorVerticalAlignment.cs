// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.AnchorVerticalAlignment, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The vertical alignment of an anchored object.</summary>
    public enum AnchorVerticalAlignment
    {
        None,
        Top,
        Middle,
        Bottom,
        Inside,
        Outside
    }
}
