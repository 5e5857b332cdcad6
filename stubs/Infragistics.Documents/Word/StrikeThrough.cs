// Stand-in for Infragistics.Documents.Word.StrikeThrough (Infragistics is not served by any registry), written from its callers in this tree.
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
