// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TextHyperlink, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>Text that links to an address.</summary>
    public class TextHyperlink : ParagraphContent
    {
        internal TextHyperlink(IUnitOfMeasurementProvider provider, string address) : this(provider, address, null) { }
        internal TextHyperlink(IUnitOfMeasurementProvider provider, string address, string text) : base(provider)
        {
            Address = address;
            TextRuns = new List<TextRun>();
            if (text != null) TextRuns.Add(new TextRun(provider, text, null));
        }
        public string Address { get; set; }
        public IList<TextRun> TextRuns { get; set; }
        public string ToolTipText { get; set; }
    }
}
