// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.ImageCompressors, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>The image compressors.</summary>
    public static class ImageCompressors
    {
        public static readonly ImageCompressor Flate = new ImageCompressor("Flate");
        public static readonly ImageCompressor JPEG = new ImageCompressor("JPEG");
    }
}
