' Opens a PDF in PDFControl, shows its page count and saves page 2 as a file of its own.
' Usage: DorvoNoExample.exe [input.pdf] [output folder]; without input it makes a 3-page PDF.
Module Example

    Sub Main(ByVal args() As String)
        Dim folder As String = If(args.Length > 1, args(1), IO.Path.GetTempPath())
        Dim input As String = If(args.Length > 0, args(0), IO.Path.Combine(folder, "example.pdf"))
        If args.Length = 0 Then
            Dim doc As New PdfSharp.Pdf.PdfDocument
            For i = 1 To 3 : doc.AddPage() : Next
            doc.Save(input)
        End If
        Dim control As New DorvoNo.PDFControl
        control.PDFFile = input
        Console.WriteLine("Pages: " & control.Pages)
        Console.WriteLine("Page 2 saved to " & folder & ": " & control.SplitPages(folder, "example", 1, 2, 2))
    End Sub

End Module
