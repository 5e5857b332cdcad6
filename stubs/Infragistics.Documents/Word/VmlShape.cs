// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.VmlShape, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>A shape drawn in vector markup.</summary>
    public class VmlShape : Shape
    {
        private VmlShape(IUnitOfMeasurementProvider provider, ShapeType shapeType) : base(provider, shapeType) { }
        public static VmlShape Create(IUnitOfMeasurementProvider provider, ShapeType shapeType) { return new VmlShape(provider, shapeType); }
    }
}
