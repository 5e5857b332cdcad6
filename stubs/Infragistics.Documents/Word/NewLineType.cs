// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.NewLineType, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>How a new line in text is written.</summary>
    public enum NewLineType
    {
        DocumentDefault,
        New,
        LineBreak,
        Page
    }
}
