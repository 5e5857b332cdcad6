// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Common.UnitConverter, written from its callers in this tree.
using System;
using Infragistics.Documents.Word;

namespace Infragistics.Documents.Common
{
    /// <summary>Converts sizes between units through twips (1/1440 inch).</summary>
    internal static class UnitConverter
    {
        internal static float TwipsPer(UnitOfMeasurement unit)
        {
            switch (unit)
            {
                case UnitOfMeasurement.Centimeter: return 1440f / 2.54f;
                case UnitOfMeasurement.Inch: return 1440f;
                case UnitOfMeasurement.Millimeter: return 144f / 2.54f;
                case UnitOfMeasurement.Point: return 20f;
                case UnitOfMeasurement.Pixel: return 15f;
                default: return 1f;
            }
        }

        internal static float Convert(float value, UnitOfMeasurement from, UnitOfMeasurement to)
        {
            return value * TwipsPer(from) / TwipsPer(to);
        }
    }
}
