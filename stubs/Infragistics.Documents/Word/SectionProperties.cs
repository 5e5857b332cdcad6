// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.SectionProperties, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The page layout of a section.</summary>
    public class SectionProperties : PropertiesBase
    {
        internal SectionProperties(IUnitOfMeasurementProvider provider) : base(provider) { }
        public SizeF? PageSize { get { return Get<SizeF?>(); } set { Set(value); } }
        public Padding? PageMargins { get { return Get<Padding?>(); } set { Set(value); } }
        public PageOrientation? PageOrientation { get { return Get<PageOrientation?>(); } set { Set(value); } }
        public int? StartingPageNumber { get { return Get<int?>(); } set { Set(value); } }
    }
}
