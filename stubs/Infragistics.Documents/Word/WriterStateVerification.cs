// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.WriterStateVerification, written from its callers in this tree.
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
    /// <summary>What a writer has open.</summary>
    public class WriterStateVerification
    {
        private readonly WordContentWriter _writer;
        internal WriterStateVerification(WordContentWriter writer) { _writer = writer; }
        public WriterStateInfo CurrentState { get { return new WriterStateInfo(_writer.WriterState); } }
    }
}
