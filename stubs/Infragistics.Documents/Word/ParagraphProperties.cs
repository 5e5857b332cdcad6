// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.ParagraphProperties, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The layout of a paragraph.</summary>
    public class ParagraphProperties : PropertiesBase
    {
        internal ParagraphProperties(IUnitOfMeasurementProvider provider) : base(provider) { }
        public static ParagraphProperties Create(IUnitOfMeasurementProvider provider) { return new ParagraphProperties(provider); }
        public ParagraphAlignment? Alignment { get { return Get<ParagraphAlignment?>(); } set { Set(value); } }
        public float? SpacingBefore { get { return Get<float?>(); } set { Set(value); } }
        public float? SpacingAfter { get { return Get<float?>(); } set { Set(value); } }
        public float? LeftIndent { get { return Get<float?>(); } set { Set(value); } }
        public float? RightIndent { get { return Get<float?>(); } set { Set(value); } }
        public bool? PageBreakBefore { get { return Get<bool?>(); } set { Set(value); } }
        public Color? BackColor { get { return Get<Color?>(); } set { Set(value); } }
        public BulletLevelProperties BulletLevel { get { return Get<BulletLevelProperties>(); } set { Set(value); } }
    }
}
