// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.WriterStateInfo, written from its callers in this tree.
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
    /// <summary>The open state of a writer.</summary>
    public class WriterStateInfo
    {
        private readonly WordWriterState _state;
        internal WriterStateInfo(WordWriterState state) { _state = state; }
        public bool DocumentOpened { get { return (_state & WordWriterState.Open) != 0; } }
        public bool ParagraphOpened { get { return (_state & WordWriterState.OpenParagraph) != 0; } }
    }
}
