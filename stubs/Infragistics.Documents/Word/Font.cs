// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.Font, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The font of text runs.</summary>
    public class Font : PropertiesBase
    {
        internal Font(IUnitOfMeasurementProvider provider) : base(provider) { }
        public string Name { get { return Get<string>(); } set { Set(value); } }
        /// <summary>The size in the unit of the writer or document.</summary>
        public float? Size { get { return Get<float?>(); } set { Set(value); } }
        public bool? Bold { get { return Get<bool?>(); } set { Set(value); } }
        public bool? Italic { get { return Get<bool?>(); } set { Set(value); } }
        public Underline? Underline { get { return Get<Underline?>(); } set { Set(value); } }
        public Color? ForeColor { get { return Get<Color?>(); } set { Set(value); } }
        public Color? BackColor { get { return Get<Color?>(); } set { Set(value); } }
        public FontEffects Effects { get { return Child(p => new FontEffects(p)); } }
    }
}
