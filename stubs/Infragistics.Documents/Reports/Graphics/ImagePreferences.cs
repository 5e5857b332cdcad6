// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.ImagePreferences, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>Settings of an image in the document.</summary>
    public class ImagePreferences
    {
        public ImageCompressor Compressor { get; set; }
    }
}
