// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.WordWriterState, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>What the writer has open.</summary>
    [Flags]
    public enum WordWriterState
    {
        Closed = 0,
        Open = 1,
        OpenParagraph = 2,
        OpenTable = 4,
        OpenTableRow = 8,
        OpenTableCell = 16
    }
}
