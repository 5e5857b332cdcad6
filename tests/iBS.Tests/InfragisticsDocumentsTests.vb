' Tests of the Infragistics.Documents stand-in: a report published as PDF, a Word document written
' the way the grid's Word writer writes it, and an Excel workbook saved and loaded.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Text
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Report.Table
Imports Infragistics.Documents.Reports.Report.Text
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO
Imports Xunit

Public Class InfragisticsDocumentsTests

    ''' <summary>
    ''' Concatenates every content stream of the page after its filters are undone, so the tests can
    ''' search the raw drawing operators for shown text (as "(A) Tj") and for positions (as "36 700
    ''' Td"). Text is found only where it was written as a literal string.
    ''' </summary>
    Private Shared Function PageText(page As PdfPage) As String
        Dim sb As New StringBuilder()
        For i As Integer = 0 To page.Contents.Elements.Count - 1
            Dim content As PdfDictionary = page.Contents.Elements.GetDictionary(i)
            ' Code page 1252 maps each byte to exactly one character, so the operator text and
            ' single-byte string literals come out verbatim and the regex offsets stay aligned
            ' with the bytes.
            sb.Append(Encoding.GetEncoding(1252).GetString(content.Stream.UnfilteredValue))
        Next
        Return sb.ToString()
    End Function

    <Fact>
    Public Sub ReportWithTextAndTablePublishesPdfWithPagesAndNumbers()
        ' The GUID in "N" format gives 32 hex digits with no dashes, so runs never share a file
        ' name in the shared temp folder.
        Dim pdf As String = Path.Combine(Path.GetTempPath(), "ibs_report_" & Guid.NewGuid().ToString("N") & ".pdf")
        Dim report As New Report()
        Dim section As ISection = report.AddSection()
        Dim pn As PageNumbering = section.PageNumbering
        pn.Template = "Seite [Page #] von [TotalPages]"
        ' With SkipFirst False and First = 1, the number is drawn on the first page and starts at
        ' 1. Both are needed for the assertion on page one.
        pn.SkipFirst = False
        pn.First = 1
        pn.Alignment.Vertical = Alignment.Bottom
        pn.Alignment.Horizontal = Alignment.Left
        Dim text As IText = section.AddText()
        text.AddContent("Kalkulation Projekt 4711")
        Dim table As ITable = section.AddTable()
        table.Header.Repeat = True
        table.Header.AddCell().AddText().AddContent("Position")
        For i As Integer = 1 To 120
            table.AddRow().AddCell().AddText().AddContent("Zeile " & i)
        Next
        report.Publish(pdf, FileFormat.PDF)

        Using doc As PdfDocument = PdfReader.Open(pdf, PdfDocumentOpenMode.Import)
            Assert.True(doc.PageCount >= 2)
            Dim first As String = PageText(doc.Pages(0))
            Assert.Contains("Kalkulation Projekt 4711", first)
            ' The expected total comes from the file's real PageCount, so a [TotalPages] that
            ' differs from the pages actually written fails here.
            Assert.Contains("Seite 1 von " & doc.PageCount, first)
            Dim last As String = PageText(doc.Pages(doc.PageCount - 1))
            Assert.Contains("Zeile 120", last)
            Assert.Contains("Position", last)
        End Using
        File.Delete(pdf)
    End Sub

    <Fact>
    Public Sub TableRowTallerThanAPageIsPlacedOnTheNextPage()
        Dim pdf As String = Path.Combine(Path.GetTempPath(), "ibs_tallrow_" & Guid.NewGuid().ToString("N") & ".pdf")
        Dim report As New Report()
        Dim section As ISection = report.AddSection()
        section.AddText().AddContent("Leistungsverzeichnis")
        Dim table As ITable = section.AddTable()
        ' All 100 lines go into the single cell of one row, so there is no row boundary to break
        ' at and the row must be moved as a whole.
        Dim langtext As IText = table.AddRow().AddCell().AddText()
        For i As Integer = 1 To 100
            langtext.AddContent("Langtext " & i)
            langtext.AddLineBreak()
        Next
        table.AddRow().AddCell().AddText().AddContent("Summe")
        report.Publish(pdf, FileFormat.PDF)

        Using doc As PdfDocument = PdfReader.Open(pdf, PdfDocumentOpenMode.Import)
            ' Exactly three pages: the heading alone on the first, the tall row beginning on the
            ' second instead of after the heading, and "Summe" on the third.
            Assert.Equal(3, doc.PageCount)
            Assert.Contains("Leistungsverzeichnis", PageText(doc.Pages(0)))
            Assert.Contains("Langtext 1", PageText(doc.Pages(1)))
            Assert.Contains("Summe", PageText(doc.Pages(2)))
        End Using
        File.Delete(pdf)
    End Sub

    <Fact>
    Public Sub BandHeaderRepeatsAboveTreeTableRowsOnEachPage()
        ' The grid document export builds a band whose header repeats, with a tree whose node
        ' captions hold the row tables.
        Dim pdf As String = Path.Combine(Path.GetTempPath(), "ibs_band_" & Guid.NewGuid().ToString("N") & ".pdf")
        Dim report As New Report()
        Dim band As Infragistics.Documents.Reports.Report.Band.IBand = report.AddSection().AddBand()
        band.Header.Repeat = True
        band.Header.AddText().AddContent("Kopfzeile")
        ' The table sits in the caption of one node under the tree's Root, the nesting that the
        ' comment above describes.
        Dim node As Infragistics.Documents.Reports.Report.Tree.INode = band.AddTree().Root.AddNode()
        Dim table As ITable = node.Caption.AddTable()
        For i As Integer = 1 To 150
            table.AddRow().AddCell().AddText().AddContent("Satz " & i)
        Next
        report.Publish(pdf, FileFormat.PDF)

        Using doc As PdfDocument = PdfReader.Open(pdf, PdfDocumentOpenMode.Import)
            Assert.True(doc.PageCount >= 3)
            For i As Integer = 0 To doc.PageCount - 1
                Assert.Contains("Kopfzeile", PageText(doc.Pages(i)))
            Next
            Assert.Contains("Satz 150", PageText(doc.Pages(doc.PageCount - 1)))
        End Using
        File.Delete(pdf)
    End Sub

    <Fact>
    Public Sub GridCellsSkipSlotsTakenByRowAndColumnSpans()
        Dim pdf As String = Path.Combine(Path.GetTempPath(), "ibs_grid_" & Guid.NewGuid().ToString("N") & ".pdf")
        Dim report As New Report()
        Dim grid As Infragistics.Documents.Reports.Report.Grid.IGrid = report.AddSection().AddGrid()
        ' Three fixed columns of 100 each; the asserted x values step by exactly 100 from a left
        ' edge of 36.
        For Each w As Single In {100.0F, 100.0F, 100.0F}
            grid.AddColumn().Width = New FixedWidth(w)
        Next
        ' A spans rows 1 to 2 in column 0 and B spans columns 1 to 2 in row 1. In row 2, column 0
        ' is still taken by A, so C lands in column 1 (x 136) and D in column 2 (x 236).
        Dim row1 = grid.AddRow()
        Dim a = row1.AddCell()
        a.RowSpan = 2
        a.AddText().AddContent("A")
        Dim b = row1.AddCell()
        b.ColSpan = 2
        b.AddText().AddContent("B")
        Dim row2 = grid.AddRow()
        row2.AddCell().AddText().AddContent("C")
        row2.AddCell().AddText().AddContent("D")
        report.Publish(pdf, FileFormat.PDF)

        ' Td moves relative to the start of the line before it, from 0 at each BT.
        Dim x As New Dictionary(Of String, Double)
        Using doc As PdfDocument = PdfReader.Open(pdf, PdfDocumentOpenMode.Import)
            Dim lineX As Double = 0
            ' Group 1 (BT) resets the line start. Group 2 adds each Td x offset to it. Group 3
            ' records the current x for a one-character word string drawn with Tj. A letter drawn
            ' twice keeps its last position.
            For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(PageText(doc.Pages(0)), "(BT)|([-\d.]+) [-\d.]+ Td|\((\w)\) Tj")
                If m.Groups(1).Success Then
                    lineX = 0
                ElseIf m.Groups(2).Success Then
                    ' InvariantCulture parses the PDF's "." decimals the same way whatever the
                    ' culture of the test machine.
                    lineX += Double.Parse(m.Groups(2).Value, Globalization.CultureInfo.InvariantCulture)
                Else
                    x(m.Groups(3).Value) = lineX
                End If
            Next
        End Using
        Assert.Equal(36.0, x("A"))
        Assert.Equal(136.0, x("B"))
        Assert.Equal(136.0, x("C"))
        Assert.Equal(236.0, x("D"))
        File.Delete(pdf)
    End Sub

    <Fact>
    Public Sub WordWriterWritesParagraphsAndTableToDocx()
        Dim docx As String = Path.Combine(Path.GetTempPath(), "ibs_word_" & Guid.NewGuid().ToString("N") & ".docx")
        ' The calls must nest as document, then table, row, cell and paragraph, each Start matched
        ' by its End. The file is read back only after Close.
        Dim writer As Infragistics.Documents.Word.WordDocumentWriter = Infragistics.Documents.Word.WordDocumentWriter.Create(docx)
        writer.StartDocument()
        Dim font As Infragistics.Documents.Word.Font = writer.CreateFont()
        font.Bold = True
        writer.StartParagraph()
        writer.AddTextRun("Leistungsverzeichnis", font)
        writer.EndParagraph()
        ' Two widths for two columns, matching the two cells written in the row.
        writer.StartTable(New List(Of Single) From {100.0F, 200.0F}, writer.CreateTableProperties())
        writer.StartTableRow()
        For Each text As String In {"Pos. 1", "Mauerwerk"}
            writer.StartTableCell(writer.CreateTableCellProperties())
            writer.StartParagraph()
            writer.AddTextRun(text)
            writer.EndParagraph()
            writer.EndTableCell()
        Next
        writer.EndTableRow()
        writer.EndTable()
        writer.EndDocument()
        writer.Close()

        ' The file is opened read-only; the second argument of Open is False.
        Using doc As DocumentFormat.OpenXml.Packaging.WordprocessingDocument = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Open(docx, False)
            Dim body As DocumentFormat.OpenXml.Wordprocessing.Body = doc.MainDocumentPart.Document.Body
            Dim first As DocumentFormat.OpenXml.Wordprocessing.Paragraph = body.Elements(Of DocumentFormat.OpenXml.Wordprocessing.Paragraph)().First()
            Assert.Equal("Leistungsverzeichnis", first.InnerText)
            Assert.NotNull(first.Descendants(Of DocumentFormat.OpenXml.Wordprocessing.Bold)().FirstOrDefault())
            ' Descendants walks the body in document order, so the list has to match the order in
            ' which the cells were written.
            Dim cells = body.Descendants(Of DocumentFormat.OpenXml.Wordprocessing.TableCell)().Select(Function(c) c.InnerText).ToList()
            Assert.Equal(New List(Of String) From {"Pos. 1", "Mauerwerk"}, cells)
        End Using
        File.Delete(docx)
    End Sub

    <Fact>
    Public Sub WorkbookSavedAndLoadedKeepsSheetsAndValues()
        Dim xlsx As String = Path.Combine(Path.GetTempPath(), "ibs_book_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim book As New Infragistics.Documents.Excel.Workbook(Infragistics.Documents.Excel.WorkbookFormat.Excel2007)
        Dim sheet As Infragistics.Documents.Excel.Worksheet = book.Worksheets.Add("Daten")
        sheet.Rows(0).Cells(0).Value = "BLZ"
        sheet.Rows(1).Cells(0).Value = "10020030"
        sheet.Rows(1).Cells(2).Value = 12.5
        ' Zero-based indexes: row 2, cell 27 is the 28th column of the third row, AB3. This checks
        ' column references that are longer than one letter.
        sheet.Rows(2).Cells(27).Value = True
        book.Save(xlsx)

        Dim loaded As Infragistics.Documents.Excel.Workbook = Infragistics.Documents.Excel.Workbook.Load(xlsx)
        Dim ws As Infragistics.Documents.Excel.Worksheet = loaded.Worksheets(0)
        Assert.Equal("Daten", ws.Name)
        Assert.Equal("BLZ", ws.Rows(0).Cells(0).Value)
        Assert.Equal("10020030", ws.Rows(1).Cells(0).Value)
        ' 12.5 must come back as a Double. An Object holding a String or a Decimal would not equal
        ' it.
        Assert.Equal(12.5, ws.Rows(1).Cells(2).Value)
        Assert.Equal(True, ws.Rows(2).Cells(27).Value)
        ' Row 3 was never written, so its first cell has no value after loading.
        Assert.Null(ws.Rows(3).Cells(0).Value)
        File.Delete(xlsx)
    End Sub

End Class
