// Stand-in for Infragistics.Documents.Word.ShapeType (Infragistics is not served by any registry), written from its callers in this tree.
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
