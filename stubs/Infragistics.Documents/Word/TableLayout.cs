// Stand-in for Infragistics.Documents.Word.TableLayout (Infragistics is not served by any registry), written from its callers in this tree.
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
