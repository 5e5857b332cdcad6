// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.FontVerticalAlignment, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>Raised or lowered text.</summary>
    public enum FontVerticalAlignment
    {
        Baseline,
        SuperScript,
        SubScript
    }
}
