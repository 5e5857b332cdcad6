// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.InlinePicture, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>A picture in the line of text.</summary>
    public class InlinePicture : ParagraphContent
    {
        internal InlinePicture(IUnitOfMeasurementProvider provider, Image image) : base(provider) { Image = image; }
        public static InlinePicture Create(IUnitOfMeasurementProvider provider, Image image) { return new InlinePicture(provider, image); }
        public Image Image { get; set; }
        /// <summary>The size in the provider's unit; without it the picture keeps its own size.</summary>
        public SizeF? Size { get; set; }
        public Hyperlink Hyperlink { get; } = new Hyperlink();
    }
}
