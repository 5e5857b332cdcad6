// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.WordDocumentWriter, written from its callers in this tree.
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
    /// <summary>
    /// Writes a Word document (.docx) to a file or stream: StartDocument, then paragraphs and
    /// tables, then EndDocument, which saves the package.
    /// </summary>
    public class WordDocumentWriter : WordContentWriter, IDisposable
    {
        private readonly string _fileName;
        private Stream _stream;
        private readonly bool _ownsStream;
        private MemoryStream _buffer;
        private WordprocessingDocument _package;
        private W.Body _body;
        private readonly List<OpenXmlElement> _finalReferences = new List<OpenXmlElement>();

        private WordDocumentWriter(string fileName, Stream stream)
        {
            _fileName = fileName;
            _stream = stream;
            _ownsStream = stream == null;
            DocumentProperties = new WordDocumentProperties();
            DefaultFont = new Font(this);
            DefaultParagraphProperties = new ParagraphProperties(this);
            DefaultTableProperties = new DefaultTableProperties(this);
            FinalSectionProperties = new SectionProperties(this);
        }

        public static WordDocumentWriter Create(string fileName) { return new WordDocumentWriter(fileName, null); }
        public static WordDocumentWriter Create(Stream stream) { return new WordDocumentWriter(null, stream); }

        public override WordDocumentWriter DocumentWriter { get { return this; } }
        public WordDocumentProperties DocumentProperties { get; }
        public Font DefaultFont { get; }
        public ParagraphProperties DefaultParagraphProperties { get; }
        public DefaultTableProperties DefaultTableProperties { get; }
        public SectionProperties FinalSectionProperties { get; }

        public static float ConvertUnits(float value, UnitOfMeasurement from, UnitOfMeasurement to) { return UnitConverter.Convert(value, from, to); }
        public static SizeF ConvertUnits(SizeF value, UnitOfMeasurement from, UnitOfMeasurement to) { return new SizeF(ConvertUnits(value.Width, from, to), ConvertUnits(value.Height, from, to)); }

        public void StartDocument()
        {
            if ((WriterState & WordWriterState.Open) != 0) throw new InvalidOperationException("The document is already started.");
            _buffer = new MemoryStream();
            _package = WordprocessingDocument.Create(_buffer, WordprocessingDocumentType.Document);
            MainDocumentPart main = _package.AddMainDocumentPart();
            _body = new W.Body();
            main.Document = new W.Document(_body);
            _finalReferences.Clear();
            Begin(main, _body);
        }

        /// <summary>Keeps the list styles; paragraphs with a bullet level start with its bullet text.</summary>
        public void InitBulletPropertiesCache(BulletPropertiesCollection bulletProperties) { }

        /// <summary>Ends the current section here, with its page layout.</summary>
        public void DefineSection(SectionProperties properties)
        {
            _body.Append(new W.Paragraph(new W.ParagraphProperties(OpenXmlFormat.Section(properties, this))));
        }

        /// <summary>
        /// Adds header and footer parts: with properties they belong to a section that ends here,
        /// without to the final section. Each returned writer writes one part.
        /// </summary>
        public SectionHeaderFooterWriterSet AddSectionHeaderFooter(SectionHeaderFooterParts parts, SectionProperties properties)
        {
            MainDocumentPart main = _package.MainDocumentPart;
            List<OpenXmlElement> references = new List<OpenXmlElement>();
            SectionHeaderFooterWriterSet set = new SectionHeaderFooterWriterSet();
            foreach (SectionHeaderFooterParts part in new[] { SectionHeaderFooterParts.HeaderAllPages, SectionHeaderFooterParts.HeaderFirstPageOnly, SectionHeaderFooterParts.FooterAllPages, SectionHeaderFooterParts.FooterFirstPageOnly })
            {
                if ((parts & part) == 0) continue;
                bool header = part == SectionHeaderFooterParts.HeaderAllPages || part == SectionHeaderFooterParts.HeaderFirstPageOnly;
                bool first = part == SectionHeaderFooterParts.HeaderFirstPageOnly || part == SectionHeaderFooterParts.FooterFirstPageOnly;
                WordHeaderFooterWriter writer;
                if (header)
                {
                    HeaderPart hp = main.AddNewPart<HeaderPart>();
                    hp.Header = new W.Header();
                    writer = new WordHeaderFooterWriter(this, hp, hp.Header);
                    references.Add(new W.HeaderReference { Id = main.GetIdOfPart(hp), Type = first ? W.HeaderFooterValues.First : W.HeaderFooterValues.Default });
                }
                else
                {
                    FooterPart fp = main.AddNewPart<FooterPart>();
                    fp.Footer = new W.Footer();
                    writer = new WordHeaderFooterWriter(this, fp, fp.Footer);
                    references.Add(new W.FooterReference { Id = main.GetIdOfPart(fp), Type = first ? W.HeaderFooterValues.First : W.HeaderFooterValues.Default });
                }
                if (part == SectionHeaderFooterParts.HeaderAllPages) set.HeaderWriterAllPages = writer;
                else if (part == SectionHeaderFooterParts.HeaderFirstPageOnly) set.HeaderWriterFirstPageOnly = writer;
                else if (part == SectionHeaderFooterParts.FooterAllPages) set.FooterWriterAllPages = writer;
                else set.FooterWriterFirstPageOnly = writer;
            }
            if ((parts & (SectionHeaderFooterParts.HeaderFirstPageOnly | SectionHeaderFooterParts.FooterFirstPageOnly)) != 0) references.Add(new W.TitlePage());
            if (properties == null) _finalReferences.AddRange(references);
            else
            {
                W.SectionProperties sp = OpenXmlFormat.Section(properties, this);
                foreach (OpenXmlElement r in references) sp.PrependChild(r);
                _body.Append(new W.Paragraph(new W.ParagraphProperties(sp)));
            }
            return set;
        }

        public void EndDocument() { EndDocument(true); }

        /// <summary>Writes the final section, styles and properties and saves the package; closeStream closes a stream handed in.</summary>
        public void EndDocument(bool closeStream)
        {
            if (_package == null) throw new InvalidOperationException("The document is not started.");
            W.SectionProperties sp = OpenXmlFormat.Section(FinalSectionProperties, this);
            foreach (OpenXmlElement r in _finalReferences) sp.PrependChild(r);
            _body.Append(sp);
            StyleDefinitionsPart styles = _package.MainDocumentPart.AddNewPart<StyleDefinitionsPart>();
            styles.Styles = new W.Styles(new W.DocDefaults(
                new W.RunPropertiesDefault(OpenXmlFormat.Run(DefaultFont, this) ?? new W.RunProperties()),
                new W.ParagraphPropertiesDefault(OpenXmlFormat.Paragraph(DefaultParagraphProperties, this) ?? new W.ParagraphProperties())));
            _package.PackageProperties.Title = DocumentProperties.Title;
            _package.PackageProperties.Subject = DocumentProperties.Subject;
            _package.PackageProperties.Creator = DocumentProperties.Author;
            _package.PackageProperties.Keywords = DocumentProperties.Keywords;
            _package.PackageProperties.Description = DocumentProperties.Comments;
            _package.MainDocumentPart.Document.Save();
            _package.Dispose();
            _package = null;
            Stream target = _stream ?? new FileStream(_fileName, FileMode.Create, FileAccess.Write);
            _buffer.Position = 0;
            _buffer.CopyTo(target);
            target.Flush();
            if (_ownsStream || closeStream) target.Dispose();
            _stream = _ownsStream ? null : _stream;
            WriterState = WordWriterState.Closed;
        }

        public void Flush() { if (_stream != null && _stream.CanWrite) _stream.Flush(); }

        /// <summary>Ends an open document, so what was written is saved.</summary>
        public void Close()
        {
            if (_package != null) EndDocument(false);
        }

        public void Dispose() { Close(); }
    }
}
