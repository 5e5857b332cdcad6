// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.Anchor, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>The base of objects anchored to a paragraph and placed by alignment or offset.</summary>
    public abstract class Anchor
    {
        internal Anchor(IUnitOfMeasurementProvider provider) { Provider = provider; }
        internal IUnitOfMeasurementProvider Provider { get; }
        public SizeF? Size { get; set; }
        public AnchorHorizontalAlignment HorizontalAlignment { get; set; }
        public AnchorVerticalAlignment VerticalAlignment { get; set; }
        public float HorizontalOffset { get; set; }
        public float VerticalOffset { get; set; }
        public AnchorRelativeHorizontalPosition RelativeHorizontalPosition { get; set; }
        public AnchorRelativeVerticalPosition RelativeVerticalPosition { get; set; }
        public AnchorTextWrapping TextWrapping { get; set; }
        public Padding TextPadding { get; set; }
    }
}
