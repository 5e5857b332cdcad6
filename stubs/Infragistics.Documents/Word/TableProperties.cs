// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TableProperties, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The layout of a table.</summary>
    public class TableProperties : PropertiesBase
    {
        internal TableProperties(IUnitOfMeasurementProvider provider) : base(provider) { }
        public TableLayout? Layout { get { return Get<TableLayout?>(); } set { Set(value); } }
        public float? PreferredWidth { get { return Get<float?>(); } set { Set(value); } }
        public float? PreferredWidthAsPercentage { get { return Get<float?>(); } set { Set(value); } }
        public ParagraphAlignment? Alignment { get { return Get<ParagraphAlignment?>(); } set { Set(value); } }
        public Color? BackColor { get { return Get<Color?>(); } set { Set(value); } }
        public TableBorderProperties BorderProperties { get { return Child(p => new TableBorderProperties(p)); } }
        internal override bool IsSize(string name) { return name != "PreferredWidthAsPercentage"; }
    }
}
