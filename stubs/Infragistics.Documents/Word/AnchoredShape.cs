// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.AnchoredShape, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>A shape anchored to a paragraph.</summary>
    public class AnchoredShape : Anchor
    {
        internal AnchoredShape(ShapeType shapeType, IUnitOfMeasurementProvider provider) : this(VmlShape.Create(provider, shapeType), provider) { }
        internal AnchoredShape(Shape shape, IUnitOfMeasurementProvider provider) : base(provider) { Shape = shape; }
        public Shape Shape { get; set; }
    }
}
