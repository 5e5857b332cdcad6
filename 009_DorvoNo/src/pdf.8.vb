' Extends the pdf class with three operations on the document held by QP: inserting another file's
' pages after a given page, moving one page, and reading a page's text. InsertDocument first turns
' a non-PDF file into a document through MakePDF, or loads a PDF with LoadFrom. It then merges
' that document into the originally selected one and moves the new pages into place. Every routine
' runs under On Error Resume Next and clears Err before returning, so callers learn of failure
' only through return values. MovePageTo and PageContent remember the current page and select it
' again afterwards.
Imports System.IO

Partial Public Class pdf

#Region "NonSelravioPDFProperties"

    ''' <summary>
    ''' Returns True once at least one appended page has been moved into place, or when no moves are
    ''' needed; a later failed move leaves True set. Nothing happens when no document was selected
    ''' on entry.
    ''' </summary>
    Public Function InsertDocument(ByVal NewDocumentPath As String, Optional ByVal AfterPage As Integer = -1) As Boolean
        On Error Resume Next
        Dim AddedPages As Integer
        Dim SelDoc2 As Integer = 0
        Dim Pg As Integer
        Dim DocumentsType As String
        Pg = 0
        Dim F As String
        Dim OldDocNo As Integer = 0
        AddedPages = -1
        InsertDocument = False
        DocumentsType = ""
        Dim NewDoc As Integer = 0
        Dim OldDoc As Integer = -1
        F = ""
        Dim PageX, PageY As Integer


        ' A value below 1, including the default -1, means append at the end; with a 10-page
        ' document, AfterPage -1 becomes 10.
        If AfterPage < 1 Then AfterPage = QP.Pagecount

        If AfterPage > QP.pagecount Then AfterPage = QP.pagecount

        ' Saved because MakePDF and LoadFrom change the selected document; every later step
        ' selects this one again.
        OldDocNo = QP.SelectedDocument
        ' The extension is the text after the last dot, lowercased; a path without a dot yields
        ' the whole path, which falls to the conversion branch.
        DocumentsType = LCase(Split(NewDocumentPath, ".")(UBound(Split(NewDocumentPath, "."))))
        Select Case DocumentsType
            Case "pdf", ""
            Case Else
                ' NewPageWidth holds a value taken from X(1) during conversion and is reset to 0
                ' on exit.
                PageX = X(1)
                PageY = Y(1)
                NewPageWidth = PageX
                F = "mem"
                MakePDF(NewDocumentPath, DocumentsType, F)
                ' A nonzero SelDoc2 marks that conversion produced a document; that path skips the
                ' file and extension checks below.
                SelDoc2 = QP.SelectedDocument

                NewDoc = QP.SelectedDocument
                QP.SelectDocument(OldDocNo)
        End Select

        'here it sarts

        If OldDocNo <> 0 And (NewDocumentPath <> "" Or SelDoc2 <> 0) And Err.Number = 0 And (Right$(LCase(NewDocumentPath), 3) = "pdf" Or SelDoc2 <> 0) Then
            ' OldDoc holds the original page count, not a document number; merged pages are
            ' numbered after it.
            OldDoc = QP.PageCount
            If (File.Exists(NewDocumentPath) Or (SelDoc2 <> 0)) And OldDoc > 0 Then
                If SelDoc2 <> 0 Then
                    ' A converted document is counted as exactly one page, so only one page is
                    ' moved.
                    AddedPages = 1
                Else
                    LoadFrom(NewDocumentPath, "")
                    ' A source reporting encryption algorithm 1 is decrypted before merging.
                    If QP.EncryptionAlgorithm = 1 Then QP.Decrypt()
                    NewDoc = QP.SelectedDocument
                    AddedPages = QP.PageCount

                End If

                If NewDoc <> 0 And AddedPages > 0 Then
                    If QP.selectDocument(OldDocNo) = 1 Then
                        Select Case QP.mergedocument(NewDoc)
                            Case 1
                                ' When AfterPage equals the old page count, the new pages already
                                ' end the document, so no moves are made.
                                If AfterPage <> OldDoc Then
                                    ' Current_Page points at the first inserted page, e.g.
                                    ' AfterPage 3 gives 4.
                                    Current_Page = AfterPage + 1
                                    For Pg = 1 To AddedPages
                                        ' Appended page Pg sits at OldDoc+Pg and is moved to
                                        ' AfterPage+Pg. For example, with OldDoc=10, AfterPage=3
                                        ' and 2 added pages, page 11 is moved to 4 and page 12 to
                                        ' 5. The first failure stops the loop.
                                        If QP.SelectPage(OldDoc + 1 + Pg - 1) = 1 Then
                                            If QP.MovePage(AfterPage + Pg) = 1 Then
                                                InsertDocument = True
                                                ClearCaches()
                                            Else
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Next Pg
                                Else
                                    InsertDocument = True
                                    ClearCaches()
                                End If
                        End Select
                        ' The source document is removed whatever the merge returned, but only
                        ' when reselecting the original succeeded.
                        Call QP.removedocument(NewDoc)
                    End If
                End If
            End If
        End If
        ' Runs on every path, so caches and the width value are reset even after a failure.
        ClearCaches()
        NewPageWidth = 0
        Err.Clear()
    End Function

    ''' <summary>
    ''' Returns True only when the move reports 1; a TargetPage of 0 or less does nothing and
    ''' returns False.
    ''' </summary>
    Public Function MovePageTo(ByVal TargetPage As Integer, Optional ByVal SourcePage As Integer = -1)
        On Error Resume Next
        Dim moved As Boolean = False
        Dim SelectedThumbnail As Integer

        If TargetPage > 0 Then
            ' SourcePage defaults to Current_Page and is then clamped into 1 to the page count;
            ' e.g. -1 with Current_Page 0 gives 1.
            If SourcePage < 1 Then
                SourcePage = Current_Page
            End If
            If SourcePage < 1 Then SourcePage = 1

            If SourcePage > QP.pagecount Then SourcePage = QP.pagecount

            SelectedThumbnail = QP.CurrentPage

            ' Both pages must also lie within Pages; a target beyond it is rejected rather than
            ' clamped, and Current_Page changes only on success.
            If SourcePage > 0 And TargetPage > 0 And SourcePage < (Pages + 1) And TargetPage < (Pages + 1) Then
                Call QP.SelectPage(SourcePage)
                If QP.MovePage(TargetPage) = 1 Then
                    moved = True
                    ClearCaches()
                    Current_Page = TargetPage
                End If
            End If

            If SelectedThumbnail > 0 Then Call QP.SelectPage(SelectedThumbnail)
        End If
        Err.Clear()
        Return moved

    End Function

    ''' <summary>
    ''' Returns text contents of a page
    ''' </summary>
    ''' <param name="PageContentNo">Page number</param>
    Public ReadOnly Property PageContent(Optional ByVal PageContentNo As Integer = -1, Optional ByVal Left As Integer = 0, Optional ByVal Top As Integer = 0, Optional ByVal Width As Integer = 0, Optional ByVal Height As Integer = 0) As String
        Get
            On Error Resume Next
            Dim OriginalContent As String = ""
            Dim GetPageTextOption As String
            Dim ImageName As String
            Dim LenOf As Integer
            Dim SelectedThumbnail, ExtractTextOptionVal As Integer
            GetPageTextOption = ""
            ' The extraction mode comes from a registry value; when empty it defaults to 7 and is
            ' written back for later calls.
            GetPageTextOption = regi.RegRead("HKLM\Software\Selravio\pdf\GetPageTextOption")
            If GetPageTextOption = "" Then
                GetPageTextOption = "7"
                Call regi.regwrite_dw("HKLM\Software\Selravio\pdf\GetPageTextOption", 7)
            End If
            ' The page number is clamped as in MovePageTo.
            If PageContentNo < 1 Then PageContentNo = Current_Page

            If PageContentNo < 1 Then PageContentNo = 1

            If PageContentNo > QP.pagecount Then PageContentNo = QP.pagecount

            SelectedThumbnail = QP.CurrentPage
            Call QP.SelectPage(PageContentNo)
            QP.SetTextExtractionOptions(1, 0)
            QP.SetTextExtractionOptions(2, 0)
            QP.SetTextExtractionOptions(3, 0)
            ' An area is passed only when at least one of the four values is 1 or more; otherwise
            ' the area is built from the page's own dimensions.
            If Left < 1 And Top < 1 And Width < 1 And Height < 1 Then
                Call QP.SetTextExtractionArea(0, QP.PageHeight, QP.Pagewidth, QP.PageHeight)
            Else
                Call QP.SetTextExtractionArea(Left, Top, Width, Height)
            End If
            OriginalContent = ""
            OriginalContent = QP.GetPageText(CInt(GetPageTextOption))
            ' Fallback order: the configured mode, then 8 (or 7 when 8 was configured), then mode
            ' 0.
            If OriginalContent Is Nothing = True Or OriginalContent = "" Then
                If CInt(GetPageTextOption) <> 8 Then
                    OriginalContent = QP.GetPageText(8)
                Else
                    OriginalContent = QP.GetPageText(7)
                End If
            End If
            If OriginalContent Is Nothing = True Or OriginalContent = "" Then
                OriginalContent = QP.GetPageText(0)
            End If
            ' Backslash-quote pairs become plain quotes.
            If OriginalContent <> "" Then OriginalContent = Trim$(Replace(OriginalContent, "\" & """", """"))
            ' Text counts as empty when nothing remains after removing spaces, CR, LF and quotes;
            ' OCR is then tried unless NOOCR is set.
            If Replace(Replace(Replace(Trim(Replace(OriginalContent, " ", "")), Chr(10), ""), Chr(13), ""), """", "") = "" And NOOCR = False Then
                OriginalContent = ""
                ' OCR results are cached in the catalog under "OCR" plus the page number, so a
                ' page is rendered and recognised only once.
                OriginalContent = QP.GetCatalogInformation("OCR" & CStr(PageContentNo))
                If Replace(Replace(Replace(Trim(Replace(OriginalContent, " ", "")), Chr(10), ""), Chr(13), ""), """", "") = "" And NOOCR = False Then
                    ImageName = regi.TempFolder
                    If ImageName <> "" Then
                        If Right$(ImageName, 1) <> "\" Then
                            ImageName = ImageName & "\"
                        End If
                        ' The image goes to a random .tif name in the temp folder; any existing
                        ' file of that name is deleted first.
                        ImageName = ImageName & regi.RandVal & ".tif"
                        If File.Exists(ImageName) = True Then File.Delete(ImageName)
                        LenOf = QP.RenderPageToFile(300, PageContentNo, 7, ImageName)
                        OriginalContent = ""
                        OriginalContent = OCRText(ImageName)

                        If Replace(Replace(Replace(Trim(Replace(OriginalContent, " ", "")), Chr(10), ""), Chr(13), ""), """", "") = "" Then
                            ' Empty OCR output shows a message and caches nothing, so the next
                            ' call tries OCR again.
                            MsgBox("Please install MODI from Microsoft Website:" & vbCrLf & vbCrLf & "http://support.microsoft.com/kb/982760", MsgBoxStyle.Information, "Please install MODI")
                        Else
                            Call QP.SetCatalogInformation("OCR" & PageContentNo, OriginalContent)
                        End If

                        If File.Exists(ImageName) = True Then File.Delete(ImageName)
                    End If
                End If
            End If
            If SelectedThumbnail > 0 Then Call QP.SelectPage(SelectedThumbnail)

            If OriginalContent Is Nothing = True Then OriginalContent = ""
            If OriginalContent <> "" Then
                OriginalContent = Replace(OriginalContent, "\" & """", """")
                OriginalContent = Trim$(OriginalContent)
                If OriginalContent <> "" Then
                    ExtractTextOptionVal = 1
                    ' Strips leading or trailing CR and LF characters one per pass, trimming
                    ' spaces each time, for at most 10 passes; ExtractTextOptionVal is only the
                    ' pass counter. For example, CR LF "abc" LF CR takes four removals.
                    Do
                        If Strings.Left(OriginalContent, 1) = Chr(10) = True Or Strings.Left(OriginalContent, 1) = Chr(13) = True Then
                            OriginalContent = Trim(Right(OriginalContent, Len(OriginalContent) - 1))
                        ElseIf Right(OriginalContent, 1) = Chr(10) = True Or Right(OriginalContent, 1) = Chr(13) = True Then
                            OriginalContent = Trim(Strings.Left(OriginalContent, Len(OriginalContent) - 1))
                        Else
                            Exit Do
                        End If
                        ExtractTextOptionVal = ExtractTextOptionVal + 1
                    Loop Until ExtractTextOptionVal > 10
                End If
            End If
            Err.Clear()
            Return OriginalContent
        End Get

    End Property

#End Region

End Class
