// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TableBorderProperties, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The borders of a table or cell.</summary>
    public class TableBorderProperties : PropertiesBase
    {
        internal TableBorderProperties(IUnitOfMeasurementProvider provider) : base(provider) { }
        public TableBorderStyle? Style { get { return Get<TableBorderStyle?>(); } set { Set(value); } }
        public TableBorderSides? Sides { get { return Get<TableBorderSides?>(); } set { Set(value); } }
        public Color? Color { get { return Get<Color?>(); } set { Set(value); } }
        public float? Width { get { return Get<float?>(); } set { Set(value); } }
    }
}
