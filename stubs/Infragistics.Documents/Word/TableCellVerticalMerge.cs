// Stand-in for Infragistics.Documents.Word.TableCellVerticalMerge (Infragistics is not served by any registry), written from its callers in this tree.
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
