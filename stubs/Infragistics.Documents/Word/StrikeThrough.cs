// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.StrikeThrough, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The strike-through of text.</summary>
    public enum StrikeThrough
    {
        None,
        Single,
        Double
    }
}
