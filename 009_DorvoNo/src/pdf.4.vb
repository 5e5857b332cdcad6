Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions

Partial Public Class pdf

#Region "private variables"
    Private ScaledBMP As Bitmap
    Private ScaledCache As DrawBMPCache
#End Region

#Region "Object handling"
    ''' <summary>
    ''' Unload PDF (QP) Object from Memory and reset it
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UnloadPDFObject()
        On Error Resume Next
        Dim ll, ll2 As Integer
        ll = 0 : ll2 = 0

        CloseDocument() 'unload all documents

        ' Under On Error Resume Next, a failing condition here resumes inside the If block, so the
        ' Err check below is what skips the loop.
        If QP.documentcount > 0 Then
            If Err().Number = 0 Then
                ll = QP.documentcount
                ' Counts down from the last index, so any renumbering after a removal only touches
                ' indexes already visited.
                While ll >= 1
                    ' ll2 is reset first, so a failed lookup leaves 0 and the removal is skipped.
                    ll2 = 0 : ll2 = CInt(QP.getdocumentid(ll))
                    If ll2 <> 0 Then
                        QP.removedocument(ll2) : ll2 = 0
                    End If
                    ll = ll - 1
                End While
            End If
        End If

        QPLoaded = False
        ' The reference is released before CoFreeUnusedLibraries so that no live reference keeps
        ' the library in use.
        Marshal.ReleaseComObject(QP) : QP = Nothing
        BMP = Nothing
        RenderCache.bmp = Nothing
        DrawCache.bmp = Nothing
        CoFreeUnusedLibraries()
        ' Errors ignored above are cleared so they do not reach the caller through Err.
        Err().Clear()

        PDFPath = "" : QPLoaded = False : RaiseEvent DocumentIs_NotEncrypted() : FingerPrint = ""
        Err().Clear()
    End Sub

    ''' <summary>
    ''' Unload PDF (QP) Object from Memory and load new clean QP object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReloadPDFObject()
        On Error Resume Next
        Dim ll, ll2 As Integer
        ll = 0 : ll2 = 0

        If QP.documentcount > 0 Then
            If Err().Number = 0 Then
                ll = QP.documentcount
                While ll >= 1
                    ll2 = 0 : ll2 = CInt(QP.getdocumentid(ll))
                    If ll2 <> 0 Then
                        QP.removedocument(ll2) : ll2 = 0
                    End If
                    ll = ll - 1
                End While
            End If
        End If

        QPLoaded = False
        Marshal.ReleaseComObject(QP) : QP = Nothing
        CoFreeUnusedLibraries()
        Err().Clear()
        ' The error is cleared after loading, so a failed load is not reported by this sub.
        Call LoadQPLib() : Err().Clear()
    End Sub

    ''' <summary>
    ''' Return current loaded (main) QP object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WorkingObject() As Object
        Get
            Return QP
        End Get
    End Property

    ''' <summary>
    ''' Returns QP Object. To be used if you need to control the QP Object externally from this Class.
    ''' </summary>
    ''' <param name="Filename"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GetCurrentPDFObject(Optional ByVal Filename As Object = "") As Object
        Get
            On Error Resume Next
            ' A file name that does not exist falls back to "" before it is passed to PDFLib.
            If Filename <> "" Then
                If Not IO.File.Exists(Filename) Then Filename = ""
            End If
            Return PDFLib(Filename)
        End Get
    End Property

#End Region

#Region "Page Specific Functions"

    ''' <summary>
    ''' Deletes specified Page or Current Page
    ''' </summary>
    ''' <param name="Page"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function DeletePage(Optional ByVal Page As Integer = -1) As Boolean
        On Error Resume Next
        ' The checks run in order: out of range falls back to the current page, and if that is
        ' still below 1, the stored Current_Page is used.
        If Page < 1 Then Page = QP.currentpage ' if it is not defined, delete the current page.
        If Page > QP.pagecount Then Page = QP.currentpage ' if the page does not exit - delete the current page.
        If (Page < 1) And (Current_Page > 0) Then Page = Current_Page ' no page was seleccted. Use stored value.
        Dim retval As Boolean = False
        Dim yy As Object = QP.DeletePages(Page, 1)
        ' A nonzero result is taken as success. The caches hold bitmaps keyed by page, and the
        ' page numbers shift after a deletion, so all of them are emptied.
        If yy <> 0 Then
            'clear the page cache
            RenderCache.Page = 0 : RenderCache.bmp = Nothing : RenderCache.DPI = 0 : RenderCache.PDFPath = ""
            'clear the "draw" cache
            DrawCache.PDFPath = "" : DrawCache.Page = 0 : DrawCache.DPI = 0 : DrawCache.bmp = Nothing
            'clear the "scaled" cache.
            ScaledCache.PDFPath = "" : ScaledCache.Page = 0 : ScaledCache.DPI = 0 : ScaledCache.bmp = Nothing
            BMP = Nothing : ScaledBMP = Nothing
            Current_Page = QP.SelectedPage() 'write the currecnt page to variable
            retval = True
        End If
        Err().Clear()
        Return retval
    End Function
#End Region

#Region "Regex Splitting"
    ''' <summary>
    ''' Splits the document into files, and a new file starts at every page whose text matches
    ''' RegExPattern. Returns the result of SplitDeletePageList, or False if nothing matched.
    ''' </summary>
    Function SplitByRegex(ByVal RegExPattern As String, Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "") As Boolean
        On Error Resume Next

        Dim Pagetext As String
        Dim SplitPages As String = ""
        Dim z As Integer = 0
        Pagetext = ""
        'Stores the topmost page for restoring later. This code can modify the pagenumber for the current page.
        Dim StoredPage As Integer = QP.SelectedPage
        Dim StartPage As Integer = 0
        Dim EndPage As Integer = 0
        Dim PageSplit As Boolean = False

        If BasePath = "" Then
            If PDFPath <> "" Then
                ' Keeps the trailing backslash: "C:\in\doc.pdf" gives "C:\in\".
                BasePath = Left(PDFPath, InStrRev(PDFPath, "\"))
            End If
        End If

        If BasePath <> "" Then
            If Right(BasePath, 1) <> "\" Then
                BasePath = BasePath & "\"
            End If
            If Trim(BaseFileName) = "" Then
                If PDFPath <> "" Then
                    BaseFileName = Split(PDFPath, "\")(UBound(Split(PDFPath, "\")))
                    ' Keeps only the text before the first dot, so "a.b.pdf" gives "a".
                    BaseFileName = Split(BaseFileName, ".")(0)
                End If
            End If
            ' If a path is passed as BaseFileName, only its name part without extension is used.
            If InStr(BaseFileName, "\") > 0 Then
                BaseFileName = Split(BaseFileName, "\")(UBound(Split(BaseFileName, "\")))
                BaseFileName = Split(BaseFileName, ".")(0)
            End If
        End If

        WriteEvalString()
        ' NOOCR stays True only while pages are scanned and is set back to False before returning.
        NOOCR = True
        PageSplit = False

        'Check if we have a split string.
        If Trim(Replace(RegExPattern, " ", "")) <> "" Then
            For z = 1 To QP.pagecount
                Pagetext = ""
                QP.SelectPage(z)
                Pagetext = QP.GetPageText(8)

                If Trim(Replace(Pagetext, " ", "")) <> "" Then
                    'pratomy trqba da testwa dali nqma samo vodni ili beli simvoli!!!!
                    If regi.RegexIsMatch(Pagetext, RegExPattern, False) = True Then
                        RaiseEvent TriggerEvents()
                        ' Each matching page starts a new segment, and the previous one ends on
                        ' the page before. Matches on pages 1, 4 and 6 of 8 give "1-3;4-5;6-8".
                        ' Pages before the first match are in no segment.
                        If StartPage = 0 Then
                            StartPage = z
                        Else
                            EndPage = z
                            ' Two adjacent matches give a single-page entry, for example "3"
                            ' rather than "3-3".
                            If StartPage + 1 = EndPage Then 'ako stranicata sleduvasht e bqlovnik
                                SplitPages = Trim(SplitPages & CStr(StartPage) & ";")
                            Else
                                SplitPages = Trim(SplitPages & CStr(StartPage) & "-" & CStr(EndPage - 1) & ";")
                            End If
                            StartPage = z : EndPage = 0
                        End If
                    End If
                End If
            Next
            'this is the last page of the document
            'if SplitPages = "", then the code did not find any bookmarks. Now we do not execute this line of code.
            If StartPage <> 0 And EndPage = 0 Then SplitPages = Trim(SplitPages & CStr(StartPage) & "-" & CStr(QP.pagecount) & ";")

            If Right(SplitPages, 1) = ";" Then SplitPages = Trim(Left(SplitPages, SplitPages.Length - 1))
            SplitPages = Replace(SplitPages, " ", "")

            If Trim(Replace(SplitPages, " ", "")) <> "" Then
                RaiseEvent TriggerEvents()
                PageSplit = SplitDeletePageList(SplitPages, BasePath, BaseFileName, False)
                RaiseEvent TriggerEvents()
            End If
        End If
        'code from the upper code section can modify the pagenumber for the current page. It gets back from the stored variable.
        If StoredPage > 0 Then QP.SelectPage(StoredPage)
        NOOCR = False
        Err.Clear() : Return PageSplit
    End Function

#End Region

#Region "Splitting"

    ''' <summary>
    ''' Writes pages StartPage to EndPage (-1: the last page) of the open document into files of
    ''' EveryXPages pages each, named BaseFileName.first-last.pdf (BaseFileName.page.pdf for one page)
    ''' in BasePath. Returns True when the last file was written.
    ''' </summary>
    Function SplitPages(Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "", Optional ByVal EveryXPages As Integer = 1, Optional ByVal StartPage As Integer = 1, Optional ByVal EndPage As Integer = -1) As Boolean
        On Error Resume Next
        Dim StoredDoc As Integer = QP.SelectedDocument, StoredPage As Integer = QP.SelectedPage
        Dim p, e, SC As Integer, tmpPdfName As String, retval As Boolean = False
        If BasePath = "" Then BasePath = Left(PDFPath, InStrRev(PDFPath, "\"))
        If BasePath <> "" And Right(BasePath, 1) <> "\" Then BasePath = BasePath & "\"
        If Trim(BaseFileName) = "" Then BaseFileName = Split(Split(PDFPath, "\")(UBound(Split(PDFPath, "\"))), ".")(0)
        If EveryXPages < 1 Then EveryXPages = 1
        If StartPage < 1 Then StartPage = 1
        If EndPage < 1 Or EndPage > QP.PageCount Then EndPage = QP.PageCount
        WriteEvalString()
        For p = StartPage To EndPage Step EveryXPages
            e = Math.Min(p + EveryXPages - 1, EndPage)
            tmpPdfName = BasePath & BaseFileName & "." & p & If(e > p, "-" & e, "") & ".pdf"
            If File.Exists(tmpPdfName) Then File.Delete(tmpPdfName)
            retval = False
            QP.SelectDocument(StoredDoc)
            If QP.ExtractPages(p, e - p + 1) <> 0 Then
                SC = QP.SelectedDocument
                If QP.SaveToFile(tmpPdfName) <> 0 Then retval = File.Exists(tmpPdfName)
                QP.RemoveDocument(SC)
            End If
            RaiseEvent TriggerEvents()
        Next
        QP.SelectDocument(StoredDoc)
        If StoredPage > 0 Then QP.SelectPage(StoredPage)
        Err.Clear()
        Return retval
    End Function

    ''' <summary>
    ''' Splits PDF doc or deletes pages by page list.
    ''' </summary>
    ''' <param name="Pagelist">Pagelist (1-3,4-18,19,22)</param>
    ''' <param name="BasePath">Path to save the resulting documents. If doDelete = True, no BasePath is needed</param>
    ''' <param name="BaseFileName">BaseFileName of the resulting documents. If doDelete = True, no BaseFileName is needed</param>
    ''' <param name="doDelete">if doDelete = True, then this procedure removes pages from the document. If False, splits doc into parts</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SplitDeletePageList(ByVal Pagelist As String, Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "", Optional ByVal doDelete As Boolean = False) As Boolean
        On Error Resume Next
        Dim xy As Integer = 0
        Dim tmpstr As String
        Dim outstr As String()
        Dim sy As Integer = 0
        Dim retval As Boolean
        Dim mult As Integer = 0, startpage As Integer = 0, Endpage As Integer = 0
        Dim aaa As Integer = 0
        Dim removed As New List(Of Integer), shift As Integer = 0

        'reset vars
        startpage = 0 : Endpage = 0 : sy = 0

        Pagelist = Replace(Pagelist, " ", "")
        ' Commas and colons are treated as separators like semicolons, and up to two leading and
        ' trailing separators are stripped: " 1-3, 5 ;" becomes "1-3;5".
        Pagelist = Replace(Pagelist, ",", ";")
        Pagelist = Replace(Pagelist, ":", ";")

        If Left(Pagelist, 1) = ";" Then Pagelist = Right(Pagelist, Len(Pagelist) - 1)
        If Right(Pagelist, 1) = ";" Then Pagelist = Left(Pagelist, Len(Pagelist) - 1)
        If Left(Pagelist, 1) = ";" Then Pagelist = Right(Pagelist, Len(Pagelist) - 1)
        If Right(Pagelist, 1) = ";" Then Pagelist = Left(Pagelist, Len(Pagelist) - 1)

        retval = False

        WriteEvalString()
        If Pagelist <> "" Then
            outstr = Split(Pagelist, ";")

            For Each tmpstr In outstr
                ' An empty entry, as from ";;", stops the rest of the list from being processed.
                If tmpstr <> "" Then
                    If InStr(tmpstr, "-") > 0 Then
                        startpage = Split(tmpstr, "-")(0)
                        Endpage = Split(tmpstr, "-")(1)
                        ' A reversed range is swapped: "5-2" becomes pages 2 to 5, with mult = 4.
                        If startpage > Endpage Then
                            aaa = startpage : startpage = Endpage : Endpage = aaa
                        End If
                        mult = Math.Abs(Endpage - startpage) + 1
                    Else
                        startpage = CInt(tmpstr)
                        Endpage = CInt(tmpstr)
                        mult = 1
                    End If

                    If doDelete = True Then
                        shift = 0
                        For Each rp As Integer In removed
                            If rp < startpage Then shift = shift + 1
                        Next
                        For p As Integer = startpage To Endpage
                            removed.Add(p)
                        Next
                        startpage = startpage - shift : Endpage = Endpage - shift
                        'os documents - all outlines.
                        If QP.OutlineCount > 0 Then
                            xy = QP.OutlineCount
                            ' Outlines are walked from the last index down. Those whose page lies
                            ' within startpage..Endpage are removed.
                            While xy >= 1
                                ' sy is reset first, so a failed ID lookup leaves 0 and that
                                ' outline is skipped.
                                sy = 0 : sy = CInt(QP.GetOutlineID(xy))
                                If sy <> 0 Then
                                    If QP.GetOutlinePage(sy) <= Endpage And QP.GetOutlinePage(sy) >= startpage Then
                                        QP.RemoveOutline(sy)
                                    End If
                                End If
                                xy = xy - 1
                            End While
                        End If
                        QP.DeletePages(startpage, mult)
                    Else
                        RaiseEvent TriggerEvents()
                        ' retval is overwritten for each entry, so the result reflects the last
                        ' part written.
                        retval = SplitPages(BasePath, BaseFileName, mult, startpage, Endpage)
                        RaiseEvent TriggerEvents()
                    End If
                Else
                    Exit For
                End If
            Next
        End If
        Err.Clear()
        Return retval
    End Function

#End Region

End Class
