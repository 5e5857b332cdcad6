// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.WordContentWriter, written from its callers in this tree.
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
    /// Writes content as Open XML (DocumentFormat.OpenXml) into one part of a .docx package: the
    /// body, a header or a footer. Paragraphs, runs, pictures and tables are appended in the
    /// order of the Start and End calls.
    /// </summary>
    public abstract class WordContentWriter : IContentWriter, IUnitOfMeasurementProvider
    {
        private readonly Stack<OpenXmlCompositeElement> _containers = new Stack<OpenXmlCompositeElement>();
        private readonly Stack<List<int>> _grids = new Stack<List<int>>();
        private W.Paragraph _paragraph;
        private int _cellIndex;
        private uint _pictureId = 1;

        internal WordContentWriter() { }

        internal OpenXmlPartContainer Part { get; private set; }

        public UnitOfMeasurement Unit { get; set; } = UnitOfMeasurement.Point;
        public NewLineType NewLineType { get; set; }
        public WordWriterState WriterState { get; internal set; }
        public abstract WordDocumentWriter DocumentWriter { get; }

        internal void Begin(OpenXmlPartContainer part, OpenXmlCompositeElement root)
        {
            Part = part;
            _containers.Clear();
            _containers.Push(root);
            WriterState = WordWriterState.Open;
        }

        private void Verify(WordWriterState required)
        {
            if ((WriterState & required) != required) throw new InvalidOperationException("The writer is not in the state " + required + ".");
        }

        internal int Twips(float value) { return (int)Math.Round(WordDocumentWriter.ConvertUnits(value, Unit, UnitOfMeasurement.Twip)); }

        public Font CreateFont() { return new Font(this); }
        public ParagraphProperties CreateParagraphProperties() { return new ParagraphProperties(this); }
        public TableProperties CreateTableProperties() { return new TableProperties(this); }
        public TableRowProperties CreateTableRowProperties() { return new TableRowProperties(this); }
        public TableCellProperties CreateTableCellProperties() { return new TableCellProperties(this); }
        public InlinePicture CreateInlinePicture(Image image) { return new InlinePicture(this, image); }
        public AnchoredPicture CreateAnchoredPicture(Image image) { return new AnchoredPicture(this, image); }

        // Paragraphs -------------------------------------------------------------------------

        public void StartParagraph() { StartParagraph(null); }

        public void StartParagraph(ParagraphProperties properties)
        {
            Verify(WordWriterState.Open);
            if (_paragraph != null) throw new InvalidOperationException("A paragraph is already open.");
            _paragraph = new W.Paragraph();
            W.ParagraphProperties pp = OpenXmlFormat.Paragraph(properties, this);
            if (pp != null) _paragraph.Append(pp);
            _containers.Peek().Append(_paragraph);
            WriterState |= WordWriterState.OpenParagraph;
            if (properties != null && properties.BulletLevel != null) AddTextRun(properties.BulletLevel.BulletText + "\t");
        }

        public void EndParagraph()
        {
            Verify(WordWriterState.OpenParagraph);
            _paragraph = null;
            WriterState &= ~WordWriterState.OpenParagraph;
        }

        private W.Paragraph Paragraph
        {
            get
            {
                Verify(WordWriterState.OpenParagraph);
                return _paragraph;
            }
        }

        public void AddTextRun(string text) { AddTextRun(text, null, null); }
        public void AddTextRun(string text, Font font) { AddTextRun(text, font, null); }

        /// <summary>Adds text; line feeds in it become line breaks (page breaks where NewLineType is Page).</summary>
        public void AddTextRun(string text, Font font, bool? checkSpellingAndGrammar)
        {
            W.Run run = Run(font);
            if (checkSpellingAndGrammar == false) run.RunProperties.Append(new W.NoProof());
            string[] lines = (text ?? "").Replace("\r\n", "\n").Split('\n');
            for (int i = 0; i < lines.Length; i++)
            {
                if (i > 0) run.Append(Break(NewLineType));
                run.Append(new W.Text(lines[i]) { Space = SpaceProcessingModeValues.Preserve });
            }
            Paragraph.Append(run);
        }

        public void AddTextRun(TextRun textRun)
        {
            NewLineType writerType = NewLineType;
            if (textRun.NewLineType != NewLineType.DocumentDefault) NewLineType = textRun.NewLineType;
            AddTextRun(textRun.Text, textRun.Font, textRun.CheckSpellingAndGrammar);
            NewLineType = writerType;
        }

        private static W.Break Break(NewLineType type)
        {
            return type == NewLineType.Page ? new W.Break { Type = W.BreakValues.Page } : new W.Break();
        }

        public void AddNewLine() { AddNewLine(NewLineType); }
        public void AddNewLine(NewLineType newLineType) { Paragraph.Append(new W.Run(Break(newLineType))); }

        private W.Run Run(Font font)
        {
            W.Run run = new W.Run();
            run.Append(OpenXmlFormat.Run(font, this) ?? new W.RunProperties());
            return run;
        }

        public void AddHyperlink(string address, string text) { AddHyperlink(address, text, null, null); }
        public void AddHyperlink(string address, string text, Font font) { AddHyperlink(address, text, font, null); }

        public void AddHyperlink(string address, string text, Font font, string toolTipText)
        {
            TextHyperlink link = new TextHyperlink(this, address);
            link.TextRuns.Add(new TextRun(this, text, font));
            link.ToolTipText = toolTipText;
            AddHyperlink(link);
        }

        public void AddHyperlink(TextHyperlink hyperlink)
        {
            W.Hyperlink link = new W.Hyperlink { Id = Relationship(hyperlink.Address), Tooltip = hyperlink.ToolTipText };
            foreach (TextRun textRun in hyperlink.TextRuns ?? new List<TextRun>())
            {
                W.Run run = Run(textRun.Font);
                if (textRun.Font == null || textRun.Font.ForeColor == null) run.RunProperties.Append(new W.Color { Val = "0563C1" });
                if (textRun.Font == null || textRun.Font.Underline == null) run.RunProperties.Append(new W.Underline { Val = W.UnderlineValues.Single });
                run.Append(new W.Text(textRun.Text ?? "") { Space = SpaceProcessingModeValues.Preserve });
                link.Append(run);
            }
            Paragraph.Append(link);
        }

        private string Relationship(string address)
        {
            return Part.AddHyperlinkRelationship(new Uri(address ?? "", UriKind.RelativeOrAbsolute), true).Id;
        }

        // Pictures and shapes ------------------------------------------------------------------

        public void AddInlinePicture(Image image) { AddInlinePicture(image, null); }
        public void AddInlinePicture(Image image, SizeF? size) { InlinePicture p = new InlinePicture(this, image); p.Size = size; AddInlinePicture(p); }

        public void AddInlinePicture(InlinePicture picture)
        {
            AddPicture(picture.Image, picture.Size, picture.Hyperlink);
        }

        /// <summary>Anchored pictures are written in the line, at their size, before the paragraph's text.</summary>
        public void AddAnchoredPicture(AnchoredPicture picture)
        {
            // Only Image, Size and Hyperlink are read, so the picture is placed in the run like an
            // inline one; the library instead positions an anchored picture apart from the text
            // line, with text wrapping around it.
            AddPicture(picture.Image, picture.Size, picture.Hyperlink);
        }

        private void AddPicture(Image image, SizeF? size, Hyperlink hyperlink)
        {
            SizeF points = size.HasValue ? WordDocumentWriter.ConvertUnits(size.Value, Unit, UnitOfMeasurement.Point)
                : new SizeF(image.Width * 72f / image.HorizontalResolution, image.Height * 72f / image.VerticalResolution);
            OpenXmlElement drawing = Infragistics.Documents.Core.OpenXmlPictures.Inline(Part, image, points, _pictureId++);
            W.Run run = new W.Run(drawing);
            if (hyperlink != null && !string.IsNullOrEmpty(hyperlink.Address))
                Paragraph.Append(new W.Hyperlink(run) { Id = Relationship(hyperlink.Address), Tooltip = hyperlink.ToolTipText });
            else Paragraph.Append(run);
        }

        public void AddInlineShape(VmlShape shape) { AddInlineShape(new InlineShape(this, shape)); }

        /// <summary>A line is written as a rule under the paragraph; other shapes as a framed box of their size.</summary>
        public void AddInlineShape(InlineShape shape) { AddShape(shape.Shape); }

        /// <summary>
        /// An anchored shape is written exactly as an inline one here, whereas the library places
        /// an anchored shape apart from the text line.
        /// </summary>
        public void AddAnchoredShape(AnchoredShape shape) { AddShape(shape.Shape); }

        private void AddShape(Shape shape)
        {
            W.Paragraph p = Paragraph;
            // Only ShapeType and LineColor are read, and Size, LineWidth and FillColor are
            // ignored; the library draws a VmlShape as vector markup that uses those settings.
            string color = shape.LineColor.HasValue ? OpenXmlFormat.Hex(shape.LineColor.Value) : "000000";
            if (shape.ShapeType == ShapeType.Line)
            {
                W.ParagraphProperties pp = p.ParagraphProperties ?? p.PrependChild(new W.ParagraphProperties());
                pp.Append(new W.ParagraphBorders(new W.BottomBorder { Val = W.BorderValues.Single, Size = 6, Color = color }));
            }
            else
            {
                W.Run run = new W.Run(new W.RunProperties(new W.Border { Val = W.BorderValues.Single, Size = 6, Color = color }), new W.Text("\u00a0\u00a0\u00a0\u00a0") { Space = SpaceProcessingModeValues.Preserve });
                p.Append(run);
            }
        }

        public void AddPageNumberField(PageNumberFieldFormat format) { AddPageNumberField(new PageNumberField(this, format)); }

        public void AddPageNumberField(PageNumberField field)
        {
            string instruction = field.Format == PageNumberFieldFormat.RomanLower ? " PAGE \\* roman " : field.Format == PageNumberFieldFormat.RomanUpper ? " PAGE \\* ROMAN " : " PAGE ";
            W.Run run = Run(field.Font);
            run.Append(new W.Text("1"));
            Paragraph.Append(new W.SimpleField(run) { Instruction = instruction });
        }

        // Tables -----------------------------------------------------------------------------

        public void StartTable(int columnCount) { StartTable(columnCount, null); }

        /// <summary>A table of equal columns across the text width (6.5 inches).</summary>
        public void StartTable(int columnCount, TableProperties properties)
        {
            float width = WordDocumentWriter.ConvertUnits(6.5f, UnitOfMeasurement.Inch, Unit);
            StartTable(Enumerable.Repeat(width / Math.Max(columnCount, 1), Math.Max(columnCount, 1)).ToList(), properties);
        }

        public void StartTable(IList<float> columnWidths) { StartTable(columnWidths, null); }

        public void StartTable(IList<float> columnWidths, TableProperties properties)
        {
            Verify(WordWriterState.Open);
            if ((WriterState & WordWriterState.OpenParagraph) != 0) throw new InvalidOperationException("A paragraph is open.");
            List<int> grid = columnWidths.Select(Twips).ToList();
            W.Table table = new W.Table(OpenXmlFormat.Table(properties, grid.Sum(), this), new W.TableGrid(grid.Select(w => new W.GridColumn { Width = w.ToString(CultureInfo.InvariantCulture) })));
            _containers.Peek().Append(table);
            _containers.Push(table);
            _grids.Push(grid);
            WriterState |= WordWriterState.OpenTable;
        }

        public void StartTableRow() { StartTableRow(null); }

        public void StartTableRow(TableRowProperties properties)
        {
            Verify(WordWriterState.OpenTable);
            W.TableRow row = new W.TableRow();
            W.TableRowProperties rp = OpenXmlFormat.Row(properties, this);
            if (rp != null) row.Append(rp);
            _containers.Peek().Append(row);
            _containers.Push(row);
            _cellIndex = 0;
            WriterState |= WordWriterState.OpenTableRow;
        }

        public void StartTableCell() { StartTableCell(null); }

        public void StartTableCell(TableCellProperties properties)
        {
            Verify(WordWriterState.OpenTableRow);
            List<int> grid = _grids.Peek();
            int span = properties == null ? 1 : Math.Max(properties.ColumnSpan, 1);
            int width = grid.Skip(_cellIndex).Take(span).Sum();
            _cellIndex += span;
            W.TableCell cell = new W.TableCell(OpenXmlFormat.Cell(properties, width, this));
            _containers.Peek().Append(cell);
            _containers.Push(cell);
            WriterState |= WordWriterState.OpenTableCell;
        }

        public void EndTableCell()
        {
            Verify(WordWriterState.OpenTableCell);
            if ((WriterState & WordWriterState.OpenParagraph) != 0) EndParagraph();
            OpenXmlCompositeElement cell = _containers.Pop();
            // A cell must end with a paragraph.
            if (!(cell.LastChild is W.Paragraph)) cell.Append(new W.Paragraph());
            WriterState &= ~WordWriterState.OpenTableCell;
        }

        public void EndTableRow()
        {
            Verify(WordWriterState.OpenTableRow);
            _containers.Pop();
            WriterState &= ~WordWriterState.OpenTableRow;
            if (_containers.Peek() is W.TableCell) WriterState |= WordWriterState.OpenTableCell;
        }

        public void EndTable()
        {
            Verify(WordWriterState.OpenTable);
            _containers.Pop();
            _grids.Pop();
            WriterState &= ~WordWriterState.OpenTable;
            if (_containers.Peek() is W.TableCell)
            {
                WriterState |= WordWriterState.OpenTable | WordWriterState.OpenTableRow | WordWriterState.OpenTableCell;
            }
        }
    }
}
