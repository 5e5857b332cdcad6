// Stand-in for Infragistics.Documents.Word.ParagraphAlignment (Infragistics is not served by any registry), written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The horizontal alignment of a paragraph.</summary>
    public enum ParagraphAlignment
    {
        Left,
        Center,
        Right,
        Justified
    }
}
