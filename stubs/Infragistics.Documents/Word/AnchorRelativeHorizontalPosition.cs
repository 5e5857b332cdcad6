// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.AnchorRelativeHorizontalPosition, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>What the horizontal offset of an anchored object is measured from.</summary>
    public enum AnchorRelativeHorizontalPosition
    {
        Column,
        Margin,
        Page,
        Character,
        LeftMargin,
        RightMargin
    }
}
