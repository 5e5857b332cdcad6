// Stand-in for Infragistics.Documents.Word.AnchorRelativeVerticalPosition (Infragistics is not served by any registry), written from its callers in this tree.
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
