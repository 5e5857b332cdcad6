// Stand-in for Infragistics.Documents.Word.TableBorderStyle (Infragistics is not served by any registry), written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The line style of table borders.</summary>
    public enum TableBorderStyle
    {
        None,
        Single,
        Double,
        Dotted,
        Dashed,
        Thick
    }
}
