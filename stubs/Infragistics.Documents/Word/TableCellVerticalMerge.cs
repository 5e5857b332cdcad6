// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TableCellVerticalMerge, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>How a cell takes part in a vertical merge.</summary>
    public enum TableCellVerticalMerge
    {
        None,
        Start,
        Continue
    }
}
