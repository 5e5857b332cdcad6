// Stand-in for Infragistics.Documents.Word.VmlShape (Infragistics is not served by any registry), written from its callers in this tree.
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
