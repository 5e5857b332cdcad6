// Stand-in for Infragistics.Documents.Word.AnchorTextWrapping (Infragistics is not served by any registry), written from its callers in this tree.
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
