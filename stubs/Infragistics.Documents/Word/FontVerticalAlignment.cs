// Stand-in for Infragistics.Documents.Word.FontVerticalAlignment (Infragistics is not served by any registry), written from its callers in this tree.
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
