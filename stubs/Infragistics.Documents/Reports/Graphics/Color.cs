// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.Color, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>An RGB colour of the report graphics.</summary>
    public class Color
    {
        public Color(byte r, byte g, byte b) { R = r; G = g; B = b; }
        public Color(int r, int g, int b) : this((byte)r, (byte)g, (byte)b) { }
        public Color(System.Drawing.Color color) : this(color.R, color.G, color.B) { }
        public byte R { get; }
        public byte G { get; }
        public byte B { get; }
        public static readonly Color Black = new Color(0, 0, 0);
        public static readonly Color White = new Color(255, 255, 255);
        public static readonly Color Gray = new Color(128, 128, 128);
        public static readonly Color LightGray = new Color(211, 211, 211);
        public static implicit operator Color(System.Drawing.Color color) { return new Color(color); }
    }
}
