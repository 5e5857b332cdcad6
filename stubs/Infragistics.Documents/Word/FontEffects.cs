// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.FontEffects, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>Strike-through and raised or lowered text.</summary>
    public class FontEffects : PropertiesBase
    {
        internal FontEffects(IUnitOfMeasurementProvider provider) : base(provider) { }
        public StrikeThrough? StrikeThrough { get { return Get<StrikeThrough?>(); } set { Set(value); } }
        public FontVerticalAlignment? VerticalAlignment { get { return Get<FontVerticalAlignment?>(); } set { Set(value); } }
    }
}
