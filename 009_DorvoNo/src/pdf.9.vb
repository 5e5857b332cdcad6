' Extracts a page's text for the clipboard, for a property or for speech, and embeds external
' files into the loaded document. The text routines share one flow: clamp the page number, read
' the page content and, if it is blank, fall back to OCR text cached in the document catalog under
' "OCR" plus the page number. With nothing cached, the page is rendered to a randomly named .tif
' in the temp folder and passed to OCRText, and any non-blank result is saved back to the catalog
' so later calls skip rendering. Each routine runs under On Error Resume Next, so failing QP calls
' are swallowed rather than raised.
Imports System.IO
Partial Public Class pdf
    ''' <summary>
    ''' Left, Top, Width and Height are passed unchanged to PageContent and play no part in the OCR
    ''' fallback, which always renders the whole page.
    ''' </summary>
    Public Sub CopyPageAsText2Clipboard(Optional ByVal CopyPageNo As Integer = -1, Optional ByVal Left As Integer = 0, Optional ByVal Top As Integer = 0, Optional ByVal Width As Integer = 0, Optional ByVal Height As Integer = 0)
        On Error Resume Next
        Dim PageText As String = ""
        Dim RenderTempFile As String = ""
        Dim RenderPageNo As Integer = 0
        ' Clamping examples: -1 with Current_Page 0 becomes 1, and 12 on a 10-page document
        ' becomes 10. With a page count of 0 the last step yields 0.
        If CopyPageNo < 1 Then CopyPageNo = Me.Current_Page
        If CopyPageNo < 1 Then CopyPageNo = 1
        If CopyPageNo > QP.pagecount Then CopyPageNo = QP.pagecount
        PageText = Me.PageContent(CopyPageNo, Left, Top, Width, Height)
        ' The blank test removes spaces, trims, then drops LF, CR and double quotes, so text made
        ' only of a quote and a line break counts as a scanned page.
        If Replace(Replace(Replace(Trim(Replace(PageText, " ", "")), vbLf, ""), vbCr, ""), Chr(34), "") = "" Then
            'Tikriausiai skenuotas puslapis. Grąžins OCR text variantą
            PageText = ""
            PageText = Me.QP.GetCatalogInformation("OCR" & CopyPageNo)
            If Replace(Replace(Replace(Trim(Replace(PageText, " ", "")), vbLf, ""), vbCr, ""), Chr(34), "") = "" Then
                'Reikia atlikti OCR
                RenderTempFile = regi.TempFolder
                If RenderTempFile <> "" Then
                    ' The backslash makes the random name a file inside the folder instead of a
                    ' suffix on the folder name.
                    If Right(RenderTempFile, 1) <> "\" Then RenderTempFile = RenderTempFile & "\"
                    RenderTempFile = RenderTempFile & regi.RandVal & ".tif"
                    ' A leftover file with the same name is removed so the render writes a fresh
                    ' file.
                    If File.Exists(RenderTempFile) Then File.Delete(RenderTempFile)
                    RenderPageNo = QP.RenderPageToFile(300, CopyPageNo, 7, RenderTempFile)
                    PageText = ""
                    PageText = Me.OCRText(RenderTempFile)
                    If Replace(Replace(Replace(Trim(Replace(PageText, " ", "")), vbLf, ""), vbCr, ""), Chr(34), "") = "" Then
                        ' An empty OCR result is not cached, so the next call renders and runs OCR
                        ' again.
                        MsgBox("Please install MODI from Microsoft Website:" & vbNewLine & vbNewLine & "http://support.microsoft.com/kb/982760", 64 + 0, "Please install MODI")
                    Else
                        QP.SetCatalogInformation("OCR" & CopyPageNo, PageText)
                    End If
                    ' The temporary image is deleted whether or not OCR produced text.
                    If File.Exists(RenderTempFile) Then File.Delete(RenderTempFile)
                End If
            End If
        End If
        ' This check only trims, so whitespace-only text leaves the clipboard as it was, but
        ' quote-only text is still copied.
        If Trim(PageText) <> "" Then Windows.Forms.Clipboard.SetText(PageText, Windows.Forms.TextDataFormat.UnicodeText)
        Err.Clear()
    End Sub
    ''' <summary>Grąžina nurodyto puslapio (CopyPageNo) turinį. Jei CopyPageNo yra -1, naudojamas dabartinis puslapis</summary>
    Public ReadOnly Property PageText(Optional ByVal CopyPageNo As Integer = -1, Optional ByVal Left As Integer = 0, Optional ByVal Top As Integer = 0, Optional ByVal Width As Integer = 0, Optional ByVal Height As Integer = 0) As String
        Get
            On Error Resume Next
            ' The same clamping as the clipboard routine, but there is no OCR fallback, so a
            ' scanned page returns whatever PageContent gives.
            If CopyPageNo < 1 Then CopyPageNo = Me.Current_Page
            If CopyPageNo < 1 Then CopyPageNo = 1
            If CopyPageNo > QP.pagecount Then CopyPageNo = QP.pagecount
            Err.Clear()
            Return Me.PageContent(CopyPageNo, Left, Top, Width, Height)
        End Get
    End Property
    Public Sub SpeakPage(Optional ByVal CopyPageNo As Integer = -1, Optional ByVal Left As Integer = 0, Optional ByVal Top As Integer = 0, Optional ByVal Width As Integer = 0, Optional ByVal Height As Integer = 0)
        On Error Resume Next
        Dim PageText As String = ""
        Dim RenderTempFile As String = ""
        Dim RenderPageNo As Integer = 0
        If CopyPageNo < 1 Then CopyPageNo = Me.Current_Page
        If CopyPageNo < 1 Then CopyPageNo = 1
        If CopyPageNo > QP.pagecount Then CopyPageNo = QP.pagecount
        ' Unlike the clipboard routine, the extracted text is trimmed before the blank test. The
        ' OCR fallback below is the same.
        PageText = Trim(Me.PageContent(CopyPageNo, Left, Top, Width, Height))
        If Replace(Replace(Replace(Trim(Replace(PageText, " ", "")), vbLf, ""), vbCr, ""), Chr(34), "") = "" Then
            'Tikriausiai skenuotas puslapis. Grąžins OCR text variantą
            PageText = ""
            PageText = Me.QP.GetCatalogInformation("OCR" & CopyPageNo)
            If Replace(Replace(Replace(Trim(Replace(PageText, " ", "")), vbLf, ""), vbCr, ""), Chr(34), "") = "" Then
                'Reikia atlikti OCR
                RenderTempFile = regi.TempFolder
                If RenderTempFile <> "" Then
                    If Right(RenderTempFile, 1) <> "\" Then RenderTempFile = RenderTempFile & "\"
                    RenderTempFile = RenderTempFile & regi.RandVal & ".tif"
                    If File.Exists(RenderTempFile) Then File.Delete(RenderTempFile)
                    RenderPageNo = QP.RenderPageToFile(300, CopyPageNo, 7, RenderTempFile)
                    PageText = ""
                    PageText = Me.OCRText(RenderTempFile)
                    If Replace(Replace(Replace(Trim(Replace(PageText, " ", "")), vbLf, ""), vbCr, ""), Chr(34), "") = "" Then
                        MsgBox("Please install MODI from Microsoft Website:" & vbNewLine & vbNewLine & "http://support.microsoft.com/kb/982760", 64 + 0, "Please install MODI")
                    Else
                        QP.SetCatalogInformation("OCR" & CopyPageNo, PageText)
                    End If
                    If File.Exists(RenderTempFile) Then File.Delete(RenderTempFile)
                End If
            End If
        End If
        ' The final check strips spaces, CR and LF but not quotes before handing the text to
        ' regi.Speak.
        If Replace(Replace(Trim(Replace(PageText, " ", "")), vbCr, ""), vbLf, "") <> "" Then regi.Speak(PageText, 409)
        Err.Clear()
    End Sub
    ''' <param name="FilePath">Failo pilnas adresas</param>
    Public Function EmbedFile(ByVal FilePath As String, Optional ByVal UsePage As Integer = -1, Optional ByVal UseX As Integer = -1, Optional ByVal UseY As Integer = -1) As Boolean
        On Error Resume Next
        Dim FileName As String = ""
        Dim FileExtension As String
        Dim EmbeddedFileID As Integer
        Dim ContentType As String = ""
        FileExtension = ""
        EmbeddedFileID = 0
        Dim LastSelectedPage As Integer = -1
        EmbedFile = False
        If File.Exists(FilePath) Then
            ' The extension is the text after the last dot of the whole path, in lower case. For
            ' "C:\docs\readme" there is no dot, so the entire path becomes the extension.
            FileExtension = LCase(Split(FilePath, ".")(UBound(Split(FilePath, "."))))
            ContentType = regi.RegRead("HKCR\." & FileExtension & "\Content Type")
            FileName = Split(FilePath, "\")(UBound(Split(FilePath, "\")))
            ' For "report.PDF" with extension "pdf", 10 - 1 - 3 leaves "report". A name without a
            ' dot is kept whole.
            If InStr(FileName, ".") > 0 And Not FileExtension = "" Then FileName = Left(FileName, Len(FileName) - 1 - Len(FileExtension))
            ' selectpage changes the selection, so the current page is saved here and restored at
            ' the end.
            LastSelectedPage = QP.selectedpage
            ' Only pages 1 through pagecount take the link branch. Any other value embeds the file
            ' through QP.EmbedFile without placing a link.
            If UsePage > 0 And UsePage < QP.pagecount + 1 Then
                'Bet koks puslapis
                QP.selectpage(UsePage)
                EmbeddedFileID = QP.AddEmbeddedFile(FilePath, ContentType)
                ' If AddEmbeddedFile returns 0, no link is added and the result stays False.
                If EmbeddedFileID <> 0 Then
                    ' The defaults apply only when both coordinates are negative. A single
                    ' negative coordinate is used as given.
                    If UseX < 0 And UseY < 0 Then
                        UseX = 10
                        UseY = Me.Y(1) - 10
                    End If
                    If QP.AddLinkToEmbeddedFile(UseX, UseY, 7, 7, EmbeddedFileID, FileName, 1) = 1 Then
                        EmbedFile = True
                        ' Caches are cleared only in this branch. The catalog-level embed does not
                        ' clear them.
                        Me.ClearCaches()
                    Else
                        EmbedFile = False
                    End If
                End If
            Else
                'Anotacijų puslapis
                If QP.EmbedFile(FileName, FilePath, ContentType) = 1 Then
                    EmbedFile = True
                Else
                    EmbedFile = False
                End If
            End If
            If LastSelectedPage > 0 Then QP.selectpage(LastSelectedPage)
        End If
        Err.Clear()
    End Function
End Class
