// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.SectionHeaderFooterWriterSet, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using Infragistics.Documents.Common;
using W = DocumentFormat.OpenXml.Wordprocessing;

namespace Infragistics.Documents.Word
{
    /// <summary>The writers of the header and footer parts of one section.</summary>
    public class SectionHeaderFooterWriterSet
    {
        public WordHeaderFooterWriter HeaderWriterAllPages { get; internal set; }
        public WordHeaderFooterWriter HeaderWriterFirstPageOnly { get; internal set; }
        public WordHeaderFooterWriter FooterWriterAllPages { get; internal set; }
        public WordHeaderFooterWriter FooterWriterFirstPageOnly { get; internal set; }
    }
}
