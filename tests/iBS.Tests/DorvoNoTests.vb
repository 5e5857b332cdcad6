' These tests build small PDFs with PdfSharp in a temporary folder, open them in
' DorvoNo.PDFControl and check its results by reopening the written files with PdfReader or by
' asking the control for Pages and X(page). Page widths serve as markers, so the order of widths
' shows where pages went after an insert or delete. xUnit creates a new instance for each test, so
' every test gets its own folder, and Dispose deletes it. PageStrings collects the text operands
' of a page so a stamp or converted text can be found.
Imports System.IO
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Content
Imports PdfSharp.Pdf.Content.Objects
Imports PdfSharp.Pdf.IO
Imports Xunit

' DorvoNo: PDFControl over the PDF engine stand-in, unlicensed as every run here is.
Public Class DorvoNoTests
    Implements IDisposable

    ' The control builds names with backslashes, as on Windows; MONO_IOMAP maps them.
    Private ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "dorvono-" & Guid.NewGuid().ToString("N"))).FullName

    ''' <summary>
    ''' Every page gets the given width in points, 595 by default, so pages from different sources
    ''' can be told apart by their width.
    ''' </summary>
    Private Function MakePdf(ByVal Name As String, ByVal PageCount As Integer, Optional ByVal Width As Integer = 595) As String
        Dim doc As New PdfDocument
        For i = 1 To PageCount
            doc.AddPage().Width = PdfSharp.Drawing.XUnit.FromPoint(Width)
        Next
        Dim file As String = Path.Combine(Dir, Name)
        doc.Save(file)
        Return file
    End Function

    Friend Shared Function PageStrings(ByVal Page As PdfPage) As String
        ' Joins the string operands of all content operators without separators, so a phrase split
        ' across show-text operators is still found whole.
        Return String.Join("", ContentReader.ReadContent(Page).OfType(Of COperator)().SelectMany(Function(o) o.Operands.OfType(Of CString)()).Select(Function(s) s.Value))
    End Function

    Private Function OpenControl(ByVal PageCount As Integer) As DorvoNo.PDFControl
        Dim control As New DorvoNo.PDFControl
        control.PDFFile = MakePdf("in.pdf", PageCount)
        Return control
    End Function

    <Fact>
    Public Sub SplitPages_SavesOnePageWithTheEvaluationStamp()
        Dim control = OpenControl(3)
        Assert.Equal(3, control.Pages)

        ' The single page split out is written as "part.2.pdf", named after its page number.
        Assert.True(control.SplitPages(Dir, "part", 1, 2, 2))

        Dim result = PdfReader.Open(Path.Combine(Dir, "part.2.pdf"), PdfDocumentOpenMode.Import)
        Assert.Equal(1, result.PageCount)
        Assert.Contains("Running Selravio Evaluation Version", PageStrings(result.Pages(0)))
    End Sub

    <Fact>
    Public Sub SignDocument_InPlace_KeepsTheDocumentWhenSigningFails()
        Dim control = OpenControl(2)
        Dim source = Path.Combine(Dir, "in.pdf")

        ' No certificate is installed here, so signing fails.
        Assert.False(control.SignDocument(source, ""))
        ' Opened in Import mode only to count pages: the source must still hold both pages after
        ' the failed signing.
        Assert.Equal(2, PdfReader.Open(source, PdfDocumentOpenMode.Import).PageCount)
    End Sub

    <Fact>
    Public Sub SpeakPage_ReturnsWhenTheSpeechEnds()
        Dim text = Path.Combine(Dir, "speak.txt")
        File.WriteAllText(text, "Hallo Welt")
        Dim control As New DorvoNo.PDFControl
        control.PDFFile = text

        ' Run on a task with a 20-second wait, so speech that never ends fails the test instead of
        ' blocking it.
        Assert.True(Threading.Tasks.Task.Run(Sub() control.SpeakPage(1)).Wait(20000))
    End Sub

    <Fact>
    Public Sub OpenTextFile_ConvertsItToPdf()
        Dim text = Path.Combine(Dir, "note.txt")
        File.WriteAllText(text, "Hallo Welt")
        Dim control As New DorvoNo.PDFControl
        control.PDFFile = text

        Assert.Equal(1, control.Pages)
        ' The converted document is written beside the text file under its name with ".pdf" added.
        Assert.Contains("Hallo Welt", PageStrings(PdfReader.Open(text & ".pdf", PdfDocumentOpenMode.Import).Pages(0)))
    End Sub

    <Fact>
    Public Sub SplitDeletePageList_SwapsReversedRange_AndDeletes()
        Dim control = OpenControl(4)

        ' Spaces and a trailing separator are tolerated, and the reversed range 3-2 is written as
        ' "list.2-3.pdf" with two pages.
        Assert.True(control.SplitDeletePageList(" 3-2 ;", Dir, "list"))
        Assert.Equal(2, PdfReader.Open(Path.Combine(Dir, "list.2-3.pdf"), PdfDocumentOpenMode.Import).PageCount)

        ' In delete mode, with no folder and no name, pages 3 and 4 leave the open document with 2
        ' of its 4 pages.
        control.SplitDeletePageList("4-3", "", "", True)
        Assert.Equal(2, control.Pages)
    End Sub

    <Fact>
    Public Sub InsertDocument_PutsPagesAfterTheGivenPage()
        Dim control = OpenControl(3)
        Dim other = MakePdf("other.pdf", 2, 300)

        ' The path is joined with a backslash, as the control builds paths.
        Assert.True(control.InsertDocument(Dir & "\" & Path.GetFileName(other), 1))

        Assert.Equal(5, control.Pages)
        ' The two pages of width 300 follow page 1, and the rest of the original follows after
        ' them.
        Assert.Equal({595, 300, 300, 595, 595}, Enumerable.Range(1, 5).Select(Function(p) control.X(p)).ToArray())
    End Sub

    <Fact>
    Public Sub Unlicensed_KeyIsRefused_AndSaveToWritesNothing()
        Dim control = OpenControl(1)
        control.save_key = "ANY-KEY-1234"
        Dim target = Dir & "\saved.pdf"

        Assert.False(control.SaveTo(target, True))
        Assert.False(File.Exists(target))
        ' No license count is recorded for the refused key.
        Assert.Equal(0, control.SelravioHighestLicenseCount)
    End Sub

    <Fact>
    Public Sub SaveTo_Overwrite_KeepsTheExistingFileWhenTheSaveFails()
        Dim control = OpenControl(1)
        Dim target = Dir & "\kept.pdf"
        File.WriteAllText(target, "alt")

        Assert.False(control.SaveTo(target, True))
        Assert.Equal("alt", File.ReadAllText(target))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    <Fact>
    Public Sub SplitDeletePageList_Delete_TakesThePageNumbersOfTheOpenDocument()
        Dim doc As New PdfDocument
        For Each w In {100, 200, 300, 400, 500}
            doc.AddPage().Width = PdfSharp.Drawing.XUnit.FromPoint(w)
        Next
        doc.Save(Path.Combine(Dir, "five.pdf"))
        Dim control As New DorvoNo.PDFControl
        control.PDFFile = Path.Combine(Dir, "five.pdf")

        control.SplitDeletePageList("1;3-4", "", "", True)

        ' Page numbers refer to the document as opened: deleting 1, 3 and 4 leaves pages 2 and 5,
        ' widths 200 and 500, and does not renumber after each deletion.
        Assert.Equal({200, 500}, Enumerable.Range(1, control.Pages).Select(Function(p) control.X(p)).ToArray())
    End Sub

    <Fact>
    Public Sub PDFVariant_BytesThatAreNoPdf_KeepTheOpenDocument()
        Dim control = OpenControl(3)

        control.PDFVariant = System.Text.Encoding.ASCII.GetBytes("no PDF document")

        ' Bytes that are not a PDF leave the three-page document open.
        Assert.Equal(3, control.Pages)
    End Sub

End Class
