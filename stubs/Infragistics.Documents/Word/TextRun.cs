// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.TextRun, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Documents.Word
{
    /// <summary>A run of text in one font.</summary>
    public class TextRun : ParagraphContent
    {
        internal TextRun(string text, Font font) : this(null, text, font) { }
        internal TextRun(IUnitOfMeasurementProvider provider, string text, Font font) : base(provider) { Text = text; Font = font; }
        public string Text { get; set; }
        /// <summary>How the line feeds in the text are written; DocumentDefault takes the writer's.</summary>
        public NewLineType NewLineType { get; set; }
        public Font Font { get; set; }
        public bool? CheckSpellingAndGrammar { get; set; }
    }
}
