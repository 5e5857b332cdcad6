// Stand-in for Infragistics.Documents.Word.NewLineType (Infragistics is not served by any registry), written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>How a new line in text is written.</summary>
    public enum NewLineType
    {
        DocumentDefault,
        New,
        LineBreak,
        Page
    }
}
