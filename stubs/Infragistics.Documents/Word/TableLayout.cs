// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TableLayout, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>Whether column widths follow the content or stay fixed.</summary>
    public enum TableLayout
    {
        Auto,
        Fixed
    }
}
