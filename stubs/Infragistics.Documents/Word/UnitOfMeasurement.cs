// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.UnitOfMeasurement, written from its callers in this tree.
using System;

namespace Infragistics.Documents.Word
{
    /// <summary>The units that sizes are given in.</summary>
    public enum UnitOfMeasurement
    {
        Centimeter,
        Inch,
        Millimeter,
        Point,
        Twip,
        Pixel
    }
}
