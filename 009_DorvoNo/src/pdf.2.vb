' Converts a text or image file into a PDF and reports where the result went. MakePDF picks a path
' from the lower-cased extension: plain text first goes through a COM converter, and text it could
' not convert (plus RTF) is rendered through a RichTextBox by RenderRTF2PDF. Images are placed one
' per page through QP, with each page of a TIFF or fax file on its own page. Each PDF that is
' produced or reused is announced through GotNewFileName, and its path is written back into the
' ByRef InputFile and PDFPath. When SaveTo is "mem", an image document is kept open and handed
' back instead of being saved.
Option Strict Off
Option Explicit On

Imports AloPDFLib
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports System.Web

Partial Public Class pdf

    ''' <summary>
    ''' Raised with the full path of the PDF that MakePDF wrote, or of an existing same-named PDF it
    ''' reused, so listeners can switch to that file.
    ''' </summary>
    Public Event GotNewFileName As GotNewFileNameEventHandler


    Private Sub MakePDF(ByRef InputFile As String, ByVal Extension As String, Optional ByRef SaveTo As String = "")
        ' Runtime errors do not stop the routine, so success is judged by return values and by
        ' checking Err.Number right after the calls that matter.
        On Error Resume Next

        Dim doc As Integer
        Dim pdfEdit As Object
        Dim picturemem As Integer
        Dim NewPageHeight As Integer
        Dim InputFileCopy As String
        Dim IsImage As Boolean
        Dim IsText As Boolean
        Dim SelectionCount As Integer
        Dim InLoop As Integer
        Dim FontSize As Integer
        Dim RTFBox As RichTextBox
        Dim newFilePath As String
        Dim TextRendered As Boolean
        Dim PDFData() As Byte
        InputFileCopy = InputFile
        IsImage = False
        IsText = False
        doc = 0
        picturemem = 0
        NewPageHeight = 0
        InLoop = 0
        TextRendered = False
        SelectionCount = 1
        PDFData = Nothing
        newFilePath = ""
        FontSize = 72 'default for ascii2pdf

        pdfEdit = Nothing
        Extension = LCase(Trim(Extension))
        ' An empty extension, "pdf" or any unlisted extension leaves both flags False, so nothing
        ' is converted and the routine only clears Err.
        If (Extension <> "") And (Extension <> "pdf") Then
            If (Extension = "jpg") Or (Extension = "jpeg") Or (Extension = "bmp") Or (Extension = "gif") Or (Extension = "tiff") Or (Extension = "tif") Or (Extension = "fax") Or (Extension = "png") Or (Extension = "wmf") Or (Extension = "emf") Then
                'supported image formats
                IsImage = True
                IsText = False
            ElseIf (Extension = "rtf") Or (Extension = "txt") Or (Extension = "text") Then
                IsText = True
                IsImage = False
            End If
        End If

        ' Only txt and text go through the COM converter here; RTF, and any text file this step
        ' fails on, falls through to the RichTextBox path below.
        If IsText Then
            If (Extension = "txt") Or (Extension = "text") Then
                'make pdf
                Err.Clear()
                pdfEdit = Create_COMObject("aloahapdf.edit", False, "", "")
                ' The call proceeds only when the object reports a positive info value and its
                ' creation raised no error.
                If pdfEdit.info > 0 Then
                    If Err.Number = 0 Then
                        ' The output name appends ".pdf" to the whole input name, so "notes.txt"
                        ' becomes "notes.txt.pdf", unlike the RTF path below.
                        If pdfEdit.Ascii2PDF(InputFile, InputFile & ".pdf") = True Then
                            newFilePath = InputFile & ".pdf"
                            RaiseEvent GotNewFileName(newFilePath)
                            InputFile = newFilePath
                            PDFPath = newFilePath
                            TextRendered = True
                            PDFData = Nothing
                        End If
                    End If
                End If
            End If
        End If
        If IsText Then
            If TextRendered = False Then
                'processing other text file formats, but incomplete as fonts are messed up
                RTFBox = New RichTextBox
                Dim myFont As New Font("Courier", 7, FontStyle.Regular)
                RTFBox.Font = myFont
                ' The extension is cut off by its length and "pdf" is appended, so
                ' "C:\a\notes.rtf" becomes "C:\a\notes.pdf".
                newFilePath = Left(InputFile, Len(InputFile) - Len(Extension)) & "pdf"
                ' An existing PDF with that name is never overwritten; the Else branch reuses it
                ' instead.
                If File.Exists(newFilePath) = False Then
                    RTFBox.Width = 595  'A4 @ 72dpi
                    RTFBox.Height = 842
                    Err.Clear()
                    RTFBox.LoadFile(InputFile)
                    ' If LoadFile fails or yields no text, the raw file bytes are read and shown
                    ' as plain text, so non-RTF text still renders.
                    If RTFBox.TextLength = 0 Or Err.Number <> 0 Then
                        RTFBox.Text = StringHelper.ByteArrayToTextString(File_Input_Output.FileIO.File(InputFile, False))
                    End If
                    If RTFBox.TextLength > 0 Then
                        'render
                        FontSize = 72
                        ' PDFData is passed ByRef and written to disk afterwards, so this call
                        ' must fill it when it returns True.
                        If RenderRTF2PDF(RTFBox, PDFData, FontSize, True, 1.0!) = True Then
                            'write pdf file
                            TextRendered = True
                            SaveTo = ""
                            newFilePath = Left(InputFile, Len(InputFile) - Len(Extension)) & "pdf"
                            If File.Exists(newFilePath) = False Then
                                'write to disk
                                Err.Clear()
                                Dim FS As New FileStream(newFilePath, FileMode.Create)
                                FS.Write(PDFData, 0, PDFData.Length)
                                FS.Flush()
                                FS.Close()
                                PDFData = Nothing
                                If Err.Number = 0 Then
                                    RaiseEvent GotNewFileName(newFilePath)
                                    InputFile = newFilePath
                                    PDFPath = newFilePath
                                    TextRendered = True
                                Else
                                    ' A write error removes the partly written file, so a broken
                                    ' PDF is not reused by the existence check on a later run.
                                    File.Delete(newFilePath)
                                End If
                            End If
                        End If
                    End If
                Else
                    'use existing pdf file with same name, but different extension
                    RaiseEvent GotNewFileName(newFilePath)
                    InputFile = newFilePath
                    PDFPath = newFilePath
                    TextRendered = True
                End If
            End If
        End If

        If IsImage Then
            'create pdf and add images

            doc = QP.newdocument()
            If doc Then
                ' Nothing is added unless A4 page sizing returns 1; a positive NewPageWidth then
                ' sets the page dimensions before any image is placed.
                If QP.setpagesize("A4") = 1 Then
                    If NewPageWidth > 0 Then
                        QP.SetPageDimensions(NewPageWidth, NewPageWidth)
                    End If
                    ' Only tif, tiff and fax are treated as multi-page; every other image format
                    ' is loaded once with index 0.
                    If Extension = "tif" Or Extension = "tiff" Or Extension = "fax" Then
                        SelectionCount = QP.GetImagePageCount(InputFile)
                    Else
                        SelectionCount = 1
                    End If
                    For InLoop = 1 To SelectionCount
                        picturemem = 0
                        If Extension = "tif" Or Extension = "tiff" Or Extension = "fax" Then
                            picturemem = QP.AddImageFromFile(InputFile, InLoop)
                        Else
                            picturemem = QP.AddImageFromFile(InputFile, 0)
                        End If
                        If picturemem Then
                            If Extension = "tif" Or Extension = "tiff" Or Extension = "fax" Then
                                If InLoop <> 1 Then
                                    ' Each TIFF page after the first starts a new page, so the
                                    ' first image reuses the page the document began with.
                                    QP.NewPage()
                                End If
                            End If
                            ' The page height follows the image aspect ratio at the current width.
                            ' For example, an 800x600 image on a 595-wide page gives 595*0.75 =
                            ' 446.25, stored as 446.
                            NewPageHeight = QP.PageWidth * (CDbl(QP.ImageHeight) / CDbl(QP.Imagewidth))
                            If QP.setpagedimensions(QP.PageWidth, NewPageHeight) = 1 Then
                                ' Drawing at the full page width and the matched height fills the
                                ' page without distorting the image.
                                If QP.DrawImage(0, QP.PageHeight, QP.PageWidth, QP.PageHeight) = 1 Then
                                    QP.setInformation(1, "Selravio PDF Viewer")
                                    ' The last segment after splitting on "\" is the file name, so
                                    ' "C:\scans\a.tif" stores "a.tif".
                                    QP.setInformation(2, Split(InputFile, "\")(UBound(Split(InputFile, "\"))))
                                    QP.setInformation(3, Split(InputFile, "\")(UBound(Split(InputFile, "\"))))
                                    QP.setInformation(4, Split(InputFile, "\")(UBound(Split(InputFile, "\"))))
                                    QP.setInformation(5, "Selravio PDF Viewer")
                                    QP.setInformation(6, "Selravio PDF Viewer")
                                    ' Single-image formats finish after their first drawn image.
                                    If (Extension <> "tif") And (Extension <> "tiff") And (Extension <> "fax") Then
                                        TextRendered = True
                                        QP.ReleaseImage(picturemem)
                                        picturemem = 0
                                        Exit For
                                    End If
                                    If InLoop = SelectionCount Then
                                        TextRendered = True
                                        QP.ReleaseImage(picturemem)
                                        picturemem = 0
                                        Exit For
                                    End If
                                End If
                            End If
                            ' Reached when sizing or drawing fails, or for TIFF pages before the
                            ' last, so each loaded image is released before the next one is
                            ' loaded.
                            QP.ReleaseImage(picturemem)
                            picturemem = 0
                        Else
                            If Extension = "tif" Or Extension = "tiff" Or Extension = "fax" Then
                                ' A TIFF page that fails to load ends the loop but still counts as
                                ' success, so the pages placed so far get saved.
                                TextRendered = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                If TextRendered Then
                    'finalize

                    If Trim(SaveTo) = "mem" Then
                        ' Assigning the integer handle to the ByRef string returns it to the
                        ' caller as text, and the non-empty SaveTo below keeps the document open.
                        SaveTo = doc
                    Else
                        SaveTo = ""
                        InputFile = Left(InputFile, Len(InputFile) - Len(Extension)) & "pdf"
                        ' As with text, an existing PDF of the same base name blocks saving, and
                        ' no event is raised in that case.
                        If File.Exists(InputFile) = False Then
                            QP.CompressImages(1)
                            QP.setInformation(1, "Selravio PDF Viewer")
                            QP.setInformation(5, "Selravio PDF Viewer")
                            QP.setInformation(6, "Selravio PDF Viewer")

                            ' The event and PDFPath are updated only when saving returns 1, but
                            ' InputFile already holds the PDF name either way.
                            If QP.savetofile(InputFile) = 1 Then
                                RaiseEvent GotNewFileName(InputFile)
                                PDFPath = InputFile
                            End If
                        End If
                    End If
                End If

                ' Documents that were saved, that failed, or that were never finalized are
                ' removed; only a document handed back through "mem" stays.
                If Trim(SaveTo) = "" Then
                    'remove from memory
                    QP.RemoveDocument(doc)
                End If

            End If
        End If

        ' Clearing Err keeps any error hidden by On Error Resume Next from reaching the caller.
        Err.Clear()
    End Sub

End Class
