// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TableRowProperties, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The layout of a table row.</summary>
    public class TableRowProperties : PropertiesBase
    {
        internal TableRowProperties(IUnitOfMeasurementProvider provider) : base(provider) { }
        public float? Height { get { return Get<float?>(); } set { Set(value); } }
        public bool? IsHeaderRow { get { return Get<bool?>(); } set { Set(value); } }
        public bool? AllowPageBreak { get { return Get<bool?>(); } set { Set(value); } }
    }
}
