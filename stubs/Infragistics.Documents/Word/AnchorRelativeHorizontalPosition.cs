// Stand-in for Infragistics.Documents.Word.AnchorRelativeHorizontalPosition (Infragistics is not served by any registry), written from its callers in this tree.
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
