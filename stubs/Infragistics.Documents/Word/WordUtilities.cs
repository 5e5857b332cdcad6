// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.WordUtilities, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using DocumentFormat.OpenXml;
using Infragistics.Documents.Common;
using W = DocumentFormat.OpenXml.Wordprocessing;

namespace Infragistics.Documents.Word
{
    /// <summary>Unit conversions to and from twips for the document model.</summary>
    internal static class WordUtilities
    {
        internal static float ConvertFromTwips(UnitOfMeasurement unit, float twips) { return UnitConverter.Convert(twips, UnitOfMeasurement.Twip, unit); }
        internal static float ConvertToTwips(UnitOfMeasurement unit, float value) { return UnitConverter.Convert(value, unit, UnitOfMeasurement.Twip); }
    }
}
