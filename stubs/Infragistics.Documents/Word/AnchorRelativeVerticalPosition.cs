// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.AnchorRelativeVerticalPosition, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>What the vertical offset of an anchored object is measured from.</summary>
    public enum AnchorRelativeVerticalPosition
    {
        Paragraph,
        Margin,
        Page,
        Line,
        TopMargin,
        BottomMargin
    }
}
