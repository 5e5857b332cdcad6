// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.WordHeaderFooterWriter, written from its callers in this tree.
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
    /// <summary>Writes the content of one header or footer part.</summary>
    public class WordHeaderFooterWriter : WordContentWriter
    {
        private readonly WordDocumentWriter _document;
        private readonly OpenXmlPart _part;
        private readonly OpenXmlCompositeElement _root;

        internal WordHeaderFooterWriter(WordDocumentWriter document, OpenXmlPart part, OpenXmlCompositeElement root)
        {
            _document = document;
            _part = part;
            _root = root;
            Unit = document.Unit;
            Open();
        }

        public override WordDocumentWriter DocumentWriter { get { return _document; } }

        public WriterStateVerification StateVerification { get { return new WriterStateVerification(this); } }

        public void Open()
        {
            if ((WriterState & WordWriterState.Open) == 0) Begin(_part, _root);
        }

        /// <summary>Ends the part; an empty part gets the paragraph it must hold.</summary>
        public void Close()
        {
            if (!(_root.LastChild is W.Paragraph) && !(_root.LastChild is W.Table)) _root.Append(new W.Paragraph());
            WriterState = WordWriterState.Closed;
        }
    }
}
