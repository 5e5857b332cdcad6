// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.Font, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>A font of the report graphics, in points.</summary>
    public class Font
    {
        public Font(string name, float size) : this(name, size, System.Drawing.FontStyle.Regular) { }
        public Font(string name, float size, System.Drawing.FontStyle style) { Name = name; Size = size; Bold = (style & System.Drawing.FontStyle.Bold) != 0; Italic = (style & System.Drawing.FontStyle.Italic) != 0; Underline = (style & System.Drawing.FontStyle.Underline) != 0; }
        public Font(System.Drawing.Font font) : this(font.Name, font.SizeInPoints, font.Style) { }
        public string Name { get; set; }
        public float Size { get; set; }
        public bool Bold { get; set; }
        public bool Italic { get; set; }
        public bool Underline { get; set; }
        public System.Drawing.Font ToNative()
        {
            System.Drawing.FontStyle style = (Bold ? System.Drawing.FontStyle.Bold : 0) | (Italic ? System.Drawing.FontStyle.Italic : 0) | (Underline ? System.Drawing.FontStyle.Underline : 0);
            return new System.Drawing.Font(Name, Size, style, System.Drawing.GraphicsUnit.Point);
        }
    }
}
