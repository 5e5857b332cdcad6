// Stand-in for Infragistics.Documents.Word.AnchorHorizontalAlignment (Infragistics is not served by any registry), written from its callers in this tree.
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
