// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.Padding, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>Space around an object, in the writer's unit.</summary>
    public struct Padding
    {
        public Padding(float left, float top, float right, float bottom) : this() { Left = left; Top = top; Right = right; Bottom = bottom; }
        public float Left { get; set; }
        public float Top { get; set; }
        public float Right { get; set; }
        public float Bottom { get; set; }
        public static readonly Padding Empty = new Padding();
    }
}
