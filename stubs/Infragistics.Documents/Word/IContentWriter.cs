// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.IContentWriter, written from its callers in this tree.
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
    /// <summary>The calls that write a document's content, to the body or to a header or footer.</summary>
    internal interface IContentWriter
    {
        UnitOfMeasurement Unit { get; }
        WordDocumentWriter DocumentWriter { get; }
        void StartParagraph(ParagraphProperties properties);
        void EndParagraph();
        void AddTextRun(string text);
        void AddTextRun(TextRun textRun);
        void AddHyperlink(TextHyperlink hyperlink);
        void AddInlinePicture(InlinePicture picture);
        void AddInlineShape(InlineShape shape);
        void AddAnchoredPicture(AnchoredPicture picture);
        void AddAnchoredShape(AnchoredShape shape);
        void AddPageNumberField(PageNumberField field);
        void StartTable(IList<float> columnWidths, TableProperties properties);
        void StartTableRow(TableRowProperties properties);
        void StartTableCell(TableCellProperties properties);
        void EndTableCell();
        void EndTableRow();
        void EndTable();
    }
}
