// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TableCellVerticalAlignment, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The vertical alignment of a table cell's content.</summary>
    public enum TableCellVerticalAlignment
    {
        Top,
        Center,
        Bottom
    }
}
