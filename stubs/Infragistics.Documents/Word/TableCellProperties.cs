// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TableCellProperties, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The layout of a table cell.</summary>
    public class TableCellProperties : PropertiesBase
    {
        internal TableCellProperties(IUnitOfMeasurementProvider provider) : base(provider) { }
        /// <summary>The shading of the cell; Color.Empty for none.</summary>
        public Color BackColor { get { return Get<Color?>() ?? Color.Empty; } set { Set(value.IsEmpty ? (Color?)null : value); } }
        public TableCellVerticalAlignment VerticalAlignment { get { return Get<TableCellVerticalAlignment?>() ?? TableCellVerticalAlignment.Top; } set { Set((TableCellVerticalAlignment?)value); } }
        public TableCellVerticalMerge VerticalMerge { get { return Get<TableCellVerticalMerge>(); } set { Set(value); } }
        public int ColumnSpan { get { int? v = Get<int?>(); return v ?? 1; } set { Set(value == 1 ? (int?)null : value); } }
        public float? PreferredWidth { get { return Get<float?>(); } set { Set(value); } }
        public Padding? Margins { get { return Get<Padding?>(); } set { Set(value); } }
        public TableBorderProperties BorderProperties { get { return Child(p => new TableBorderProperties(p)); } }
    }
}
