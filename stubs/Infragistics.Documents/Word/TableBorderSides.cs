// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TableBorderSides, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The sides of a table or cell that borders are drawn on.</summary>
    [Flags]
    public enum TableBorderSides
    {
        None = 0,
        Top = 1,
        Left = 2,
        Bottom = 4,
        Right = 8,
        InsideHorizontal = 16,
        InsideVertical = 32,
        All = 63
    }
}
