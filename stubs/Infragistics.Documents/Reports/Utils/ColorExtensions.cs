// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Utils.ColorExtensions, written from its callers in this tree.
using System;
using System.IO;

namespace Infragistics.Documents.Reports.Utils
{
    /// <summary>Colour helpers for report writers.</summary>
    public static class ColorExtensions
    {
        /// <summary>The colour as hex text, #RRGGBB.</summary>
        public static string ToHex(this System.Drawing.Color color)
        {
            return "#" + color.R.ToString("X2") + color.G.ToString("X2") + color.B.ToString("X2");
        }
    }
}
