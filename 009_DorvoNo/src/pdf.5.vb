' Splits the loaded PDF into separate files, each starting at a page that a bookmark points to.
' The method saves the selected document to a temporary file and tries to make a decrypted copy to
' split from. It then walks one level of the outline to mark bookmarked pages and their titles,
' and extracts the page ranges between marks. Each output file is named after its bookmark title
' or a base name, has its usage rights removed, and is passed to CleanDocument with document
' information read beforehand. Last, it reselects the original document and deletes the temporary
' files; errors are suppressed throughout.
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Math
Imports System.IO
Imports DorvoNo.pdf_API
Imports DorvoNo.registry
Imports DorvoNo.Strings
Imports DorvoNo.File_Input_Output
Imports DorvoNo.General_Functions
Imports DorvoNo.pagelayout
Imports DorvoNo.PDF_Imposition
Imports DorvoNo.pdfa1b
Imports CreateObjRef


Partial Public Class pdf


    Public Function SplitPagesByBookmakr(Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "", Optional ByVal BookmarkLevel As Integer = 0) As Boolean
        ' Any failing call continues with the next statement, so the return value is the only sign
        ' of success: True once at least one part has been extracted and reopened.
        On Error Resume Next
        Dim currentOutline As Integer = 0
        Dim tmpPdfName As String
        ' Holds seven information entries (indexes 0 to 6) read from the source before splitting
        ' and handed unchanged to CleanDocument for every output file.
        Dim Bookmarks(6) As String
        Dim selDoc As Integer

        Dim i As Integer = 0
        Dim curOutPage As Integer = 0

        Dim splitStart As Integer = 0
        Dim splitEnds As Integer = 0
        Dim currentfilepages As String = ""
        Dim OutlineTitle As String = ""
        Dim isDAFile As Integer = 0
        Dim hasBookmark As Boolean() = Nothing

        Dim BookmarkTitles As String() = Nothing
        Dim tmpBookmarks As String = ""

        ' Three separate temporary paths let each decryption attempt write a new file without
        ' overwriting its input.
        Dim DecryptedFilePath As String = regi.TempFile
        Dim DecryptedFilePath2 As String = regi.TempFile
        Dim DecryptedFilePath3 As String = regi.TempFile
        Dim fileToSplit As String = ""
        Dim currentOutline2 As Integer = 0


        WriteEvalString()

        SplitPagesByBookmakr = False

        If BasePath = "" Then
            If PDFPath <> "" Then
                ' Keeps everything up to and including the last backslash, e.g. "C:\docs\a.pdf"
                ' gives "C:\docs\".
                BasePath = Microsoft.VisualBasic.Left(PDFPath, InStrRev(PDFPath, "\"))
            End If

        End If

        If BasePath <> "" Then
            If Microsoft.VisualBasic.Right(BasePath, 1) <> "\" Then
                BasePath = BasePath & "\"
            End If

            ' With no base name given, the source file name is used without its folder and without
            ' everything from the first dot, so "report.v2.pdf" becomes "report".
            If Trim(BaseFileName) = "" Then
                If PDFPath <> "" Then
                    BaseFileName = Split(PDFPath, "\")(UBound(Split(PDFPath, "\")))
                    BaseFileName = Split(BaseFileName, ".")(0)
                End If
            End If


            ' A caller-supplied base name that contains a path is reduced the same way.
            If InStr(BaseFileName, "\") > 0 Then

                BaseFileName = Split(BaseFileName, "\")(UBound(Split(BaseFileName, "\")))
                BaseFileName = Split(BaseFileName, ".")(0)
            End If


            If BaseFileName <> "" Then

                'processing 
                For i = 0 To UBound(Bookmarks)
                    Bookmarks(i) = QP.GetInformation(i)
                Next

                ' One slot per page, indexed from zero, so page n is stored at index n - 1.
                ReDim hasBookmark(QP.pagecount - 1)
                ReDim BookmarkTitles(QP.pagecount - 1)


                For i = 0 To UBound(hasBookmark)
                    hasBookmark(i) = False
                Next

                If QP.OutlineCount > 0 Then

                    selDoc = QP.selectedDocument

                    ' Splitting works from a file on disk, so the in-memory document is written
                    ' out first.
                    QP.saveTofile(DecryptedFilePath)

                    fileToSplit = DecryptedFilePath
                    ' A decrypted copy is used only when the call returns 1 and the output file
                    ' exists and is longer than 10 bytes; otherwise fileToSplit stays the saved
                    ' copy.
                    If QP.DecryptFile(DecryptedFilePath, DecryptedFilePath2, "") = 1 Then
                        If File.Exists(DecryptedFilePath2) Then
                            Dim sFile As New FileInfo(DecryptedFilePath2)
                            If sFile.Length > 10 Then
                                fileToSplit = DecryptedFilePath2
                            End If
                        End If
                        ' When a password is set, a second decryption pass is run on the first
                        ' decrypted copy, and its output replaces it under the same size check.
                        If PDFPass <> "" And fileToSplit = DecryptedFilePath2 Then
                            If QP.DecryptFile(DecryptedFilePath2, DecryptedFilePath3, "") = 1 Then
                                If File.Exists(DecryptedFilePath3) Then
                                    Dim sFile As New FileInfo(DecryptedFilePath3)
                                    If sFile.Length > 10 Then
                                        fileToSplit = DecryptedFilePath3
                                    End If

                                End If
                            End If
                        End If
                    Else
                        ' If decrypting with an empty password fails, the stored password is tried
                        ' instead.
                        If PDFPass <> "" Then
                            If QP.DecryptFile(DecryptedFilePath, DecryptedFilePath2, PDFPass) = 1 Then
                                If File.Exists(DecryptedFilePath2) Then
                                    Dim sFile As New FileInfo(DecryptedFilePath2)
                                    If sFile.Length > 10 Then
                                        fileToSplit = DecryptedFilePath2
                                    End If
                                End If
                            End If
                        End If
                    End If

                    currentOutline = 0

                    currentOutline = QP.GetFirstOutline()
                    currentOutline2 = currentOutline

                    ' Descends BookmarkLevel times through first children, so level 1 walks the
                    ' children of the first top-level bookmark; it stops at the deepest level
                    ' reached if a bookmark has no children.
                    If BookmarkLevel > 0 And currentOutline <> 0 Then
                        For i = 1 To BookmarkLevel
                            currentOutline2 = 0
                            currentOutline2 = QP.GetFirstChildOutline(currentOutline)
                            If currentOutline2 <> 0 Then
                                currentOutline = currentOutline2
                            Else
                                Exit For
                            End If
                        Next
                    End If

                    If currentOutline <> 0 Then


                        ' Only siblings at the chosen level are visited, by following next links;
                        ' OutlineCount caps the number of steps and a zero handle ends the walk.
                        For i = 1 To QP.OutlineCount
                            curOutPage = 0
                            curOutPage = QP.GetOutlinePage(currentOutline)

                            ' Bookmarks pointing outside 1..pagecount are ignored.
                            If curOutPage > 0 And curOutPage < QP.pagecount + 1 Then


                                OutlineTitle = ""
                                OutlineTitle = QP.OutlineTitle(currentOutline)
                                ' A page is marked even when its bookmark title is blank; if
                                ' several bookmarks point to one page, the last non-blank title
                                ' wins.
                                If Trim(OutlineTitle) <> "" Then
                                    BookmarkTitles(curOutPage - 1) = OutlineTitle
                                End If
                                hasBookmark(curOutPage - 1) = True


                            End If
                            currentOutline2 = 0
                            currentOutline2 = QP.GetNextOutline(currentOutline)


                            If currentOutline2 <> 0 Then
                                currentOutline = currentOutline2
                            Else
                                Exit For
                            End If

                        Next i

                        splitStart = 0
                        splitEnds = 0

                        ' Each marked page opens a range that closes just before the next marked
                        ' page, or at the last page. Example with 10 pages and marks on 1, 4 and
                        ' 7: i=0 starts at 1; i=3 ends at 3, giving "1-3"; i=6 gives "4-6"; i=9 is
                        ' the last page and unmarked, so the end is 10, giving "7-10". Pages
                        ' before the first marked page go into no file.
                        For i = 0 To UBound(hasBookmark)
                            If splitStart = 0 And hasBookmark(i) = True Then
                                splitStart = i + 1
                                tmpBookmarks = BookmarkTitles(i)
                            ElseIf splitStart <> 0 And splitEnds = 0 And (hasBookmark(i) = True Or i = (QP.pagecount - 1)) Then
                                splitEnds = i
                                If hasBookmark(i) = False Then
                                    splitEnds = i + 1
                                End If
                            End If

                            If splitStart > 0 And splitEnds > 0 Then
                                currentfilepages = splitStart & "-" & splitEnds
                                ' Names follow the pattern base.start-end.pdf, or base.start.pdf
                                ' for a single page; a title-based name replaces the base when
                                ' MakeFileName leaves non-space characters.
                                tmpPdfName = BasePath & BaseFileName & "." & currentfilepages & ".pdf"
                                If splitEnds = splitStart Then
                                    tmpPdfName = BasePath & BaseFileName & "." & splitStart & ".pdf"
                                End If
                                If tmpBookmarks <> "" And Trim(Replace(regi.MakeFileName(tmpBookmarks), " ", "")) <> "" Then
                                    tmpPdfName = BasePath & regi.MakeFileName(tmpBookmarks) & "." & currentfilepages & ".pdf"
                                    If splitEnds = splitStart Then
                                        tmpPdfName = BasePath & regi.MakeFileName(tmpBookmarks) & "." & splitStart & ".pdf"
                                    End If
                                End If


                                ' An existing file of the same name is removed first so extraction
                                ' writes a fresh file.
                                If File.Exists(tmpPdfName) Then
                                    File.Delete(tmpPdfName)
                                End If

                                ' Extraction is tried without a password first, then with PDFPass.
                                ' Success is counted only if the new file also opens, which allows
                                ' its usage rights to be removed before cleaning.
                                If QP.ExtractFilePages(fileToSplit, "", tmpPdfName, currentfilepages) <> 0 Then
                                    RaiseEvent TriggerEvents()
                                    If File.Exists(tmpPdfName) Then
                                        isDAFile = QP.DAOpenFile(tmpPdfName, "")
                                        If isDAFile Then
                                            Call QP.DARemoveUsageRights(isDAFile)
                                            Call QP.DACloseFile(isDAFile)
                                            CleanDocument(tmpPdfName, Bookmarks)
                                            SplitPagesByBookmakr = True
                                        End If
                                    End If
                                ElseIf QP.ExtractFilePages(fileToSplit, PDFPass, tmpPdfName, currentfilepages) <> 0 Then
                                    RaiseEvent TriggerEvents()
                                    If File.Exists(tmpPdfName) Then
                                        isDAFile = 0
                                        isDAFile = QP.DAOpenFile(tmpPdfName, PDFPass)
                                        If isDAFile Then
                                            Call QP.DARemoveUsageRights(isDAFile)
                                            Call QP.DACloseFile(isDAFile)
                                            CleanDocument(tmpPdfName, Bookmarks)
                                            SplitPagesByBookmakr = True
                                        End If
                                    End If
                                End If
                                ' The next range starts at the page that closed this one, and that
                                ' page's title is carried over as the next name.
                                splitStart = splitEnds + 1
                                splitEnds = 0
                                tmpBookmarks = BookmarkTitles(i)

                            End If
                        Next

                        Err.Clear()

                        ' Handles a final marked page that the loop could not close. With marks on
                        ' 1 and 10 of 10 pages, the loop writes "1-9" and leaves splitStart at 10,
                        ' so this block writes page 10 alone; in the 1, 4, 7 example splitStart is
                        ' 11 and nothing more is written.
                        If splitEnds = 0 And splitStart < QP.pagecount + 1 Then
                            If Err.Number = 0 Then
                                splitEnds = QP.pagecount
                                currentfilepages = splitStart & "-" & splitEnds
                                tmpPdfName = BasePath & BaseFileName & "." & currentfilepages & ".pdf"
                                If splitEnds = splitStart Then
                                    tmpPdfName = BasePath & BaseFileName & "." & splitStart & ".pdf"
                                End If
                                If tmpBookmarks <> "" And Trim(Replace(regi.MakeFileName(tmpBookmarks), " ", "")) <> "" Then
                                    tmpPdfName = BasePath & regi.MakeFileName(tmpBookmarks) & "." & currentfilepages & ".pdf"
                                    If splitEnds = splitStart Then
                                        tmpPdfName = BasePath & regi.MakeFileName(tmpBookmarks) & "." & splitStart & ".pdf"
                                    End If
                                End If
                                If File.Exists(tmpPdfName) Then
                                    File.Delete(tmpPdfName)
                                End If

                                If QP.ExtractFilePages(fileToSplit, "", tmpPdfName, currentfilepages) <> 0 Then
                                    RaiseEvent TriggerEvents()
                                    If File.Exists(tmpPdfName) Then
                                        isDAFile = QP.DAOpenFile(tmpPdfName, "")
                                        If isDAFile Then
                                            Call QP.DARemoveUsageRights(isDAFile)
                                            Call QP.DACloseFile(isDAFile)
                                            CleanDocument(tmpPdfName, Bookmarks)
                                            SplitPagesByBookmakr = True
                                        End If
                                    End If
                                ElseIf QP.ExtractFilePages(fileToSplit, PDFPass, tmpPdfName, currentfilepages) <> 0 Then
                                    RaiseEvent TriggerEvents()
                                    If File.Exists(tmpPdfName) Then
                                        isDAFile = 0
                                        isDAFile = QP.DAOpenFile(tmpPdfName, PDFPass)
                                        If isDAFile Then
                                            Call QP.DARemoveUsageRights(isDAFile)
                                            Call QP.DACloseFile(isDAFile)
                                            CleanDocument(tmpPdfName, Bookmarks)
                                            SplitPagesByBookmakr = True
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    End If

                End If
            End If


            ' Reselects the document that was selected before processing, if its handle was
            ' nonzero.
            If selDoc Then
                QP.SelectDocument(selDoc)
            End If


            ' Temporary files are removed only on this path, which is reached only when a base
            ' path could be resolved; fileToSplit is always one of the three temporary paths.
            If File.Exists(DecryptedFilePath) Then
                File.Delete(DecryptedFilePath)
            End If
            If File.Exists(DecryptedFilePath2) Then
                File.Delete(DecryptedFilePath2)
            End If
            If File.Exists(DecryptedFilePath3) Then
                File.Delete(DecryptedFilePath3)
            End If
            If File.Exists(fileToSplit) Then
                File.Delete(fileToSplit)
            End If
        End If

        ' Leaves no error from the suppressed calls behind for the caller.
        Err.Clear()


    End Function


End Class
