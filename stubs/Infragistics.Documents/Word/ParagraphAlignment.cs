// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.ParagraphAlignment, written from its callers in this tree.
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
