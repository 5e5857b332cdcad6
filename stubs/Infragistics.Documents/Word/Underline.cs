// Stand-in for Infragistics.Documents.Word.Underline (Infragistics is not served by any registry), written from its callers in this tree.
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
