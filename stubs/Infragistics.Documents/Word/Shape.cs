// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.Shape, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>The base of drawn shapes.</summary>
    public abstract class Shape
    {
        internal Shape(IUnitOfMeasurementProvider provider, ShapeType shapeType) { Provider = provider; ShapeType = shapeType; }
        internal IUnitOfMeasurementProvider Provider { get; }
        public ShapeType ShapeType { get; }
        public SizeF? Size { get; set; }
        public Color? LineColor { get; set; }
        public float? LineWidth { get; set; }
        public Color? FillColor { get; set; }
    }
}
