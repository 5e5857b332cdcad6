// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.ShapeType, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The shapes a document can draw.</summary>
    public enum ShapeType
    {
        Line,
        Rectangle,
        Ellipse
    }
}
