// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.AnchoredPicture, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>A picture anchored to a paragraph.</summary>
    public class AnchoredPicture : Anchor
    {
        internal AnchoredPicture(IUnitOfMeasurementProvider provider, Image image) : base(provider) { Image = image; }
        public Image Image { get; set; }
        public Hyperlink Hyperlink { get; } = new Hyperlink();
    }
}
