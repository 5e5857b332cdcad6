// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.Image, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>A bitmap placed in a report.</summary>
    public class Image
    {
        public Image(System.Drawing.Image image) { Native = new System.Drawing.Bitmap(image); }
        public Image(System.Drawing.Image image, Color transparentColor) : this(image)
        {
            if (transparentColor != null) ((System.Drawing.Bitmap)Native).MakeTransparent(System.Drawing.Color.FromArgb(transparentColor.R, transparentColor.G, transparentColor.B));
        }
        public Image(System.Drawing.Image image, bool usePixelTransparency) : this(image) { }
        public Image(string fileName) : this(System.Drawing.Image.FromFile(fileName)) { }
        internal System.Drawing.Image Native { get; }
        public int Width { get { return Native.Width; } }
        public int Height { get { return Native.Height; } }
        public ImagePreferences Preferences { get; } = new ImagePreferences();
        /// <summary>Keeps the image data in the report's file buffer; the image is written the same way.</summary>
        public void Attach(Infragistics.Documents.Reports.Utils.FileBuffer buffer) { Buffer = buffer; }
        internal Infragistics.Documents.Reports.Utils.FileBuffer Buffer { get; private set; }
    }
}
