// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.Underline, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The underline of text.</summary>
    public enum Underline
    {
        None,
        Single,
        Double,
        Dotted,
        DottedHeavy,
        Wave
    }
}
