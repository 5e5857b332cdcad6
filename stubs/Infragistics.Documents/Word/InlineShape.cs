// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.InlineShape, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>A shape in the line of text.</summary>
    public class InlineShape : ParagraphContent
    {
        internal InlineShape(IUnitOfMeasurementProvider provider, ShapeType shapeType) : this(provider, VmlShape.Create(provider, shapeType)) { }
        internal InlineShape(IUnitOfMeasurementProvider provider, Shape shape) : base(provider) { Shape = shape; }
        public Shape Shape { get; set; }
        public SizeF? Size { get { return Shape.Size; } set { Shape.Size = value; } }
    }
}
