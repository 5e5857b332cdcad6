// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TableBorderStyle, written from its callers in this tree.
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
