// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.ImageCompressor, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>How an image is compressed in the document.</summary>
    public class ImageCompressor
    {
        internal ImageCompressor(string name) { Name = name; }
        internal string Name { get; }
    }
}
