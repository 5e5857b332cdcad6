' The partial class edits the document held in the PDF engine QP: it stamps the first page of
' another PDF onto a page, inserts blank pages, rotates a page by redrawing it onto a new page
' with swapped dimensions, loads from a file or from memory, and counts outline entries. Every
' method runs under On Error Resume Next and clears the error before returning, so failures show
' only as False, zero or skipped steps. InsertPage and Rotate call ClearCaches after changing
' pages, and StampPDF2PDF and Rotate restore QP's previously selected page.
Partial Public Class pdf

    Public Function StampPDF2PDF(PDF_Variant() As Byte, PageNumber As Integer, Left As Integer, Top As Integer, Width As Integer, Height As Integer) As Boolean
        On Error Resume Next
        Dim DestPage As Integer
        Dim SourceDoc As Integer
        Dim SourcePage As Integer
        Dim ReturnVariant() As Byte
        Dim SourcePDF As Integer
        Dim Success As Boolean
        Dim CurrenSelectedDocument As Integer
        Dim CurrenSelectedPage As Integer
        Dim DestDoc As Integer

        CurrenSelectedPage = 0
        CurrenSelectedDocument = 0
        DestDoc = 0

        SourcePage = -1
        Success = False
        CurrenSelectedPage = QP.SelectedPage
        CurrenSelectedDocument = QP.SelectedDocument

        ' A page number below 1 falls back to Current_Page, then to 1, and is then capped at the
        ' selected document's page count. For example, 0 with Current_Page 0 becomes 1.
        If PageNumber < 1 Then PageNumber = Current_Page
        If PageNumber < 1 Then PageNumber = 1

        If PageNumber > QP.pagecount Then PageNumber = QP.pagecount


        If Width > 0 And Height > 0 Then

            ' Loading makes the new document the selected one, which is why DestDoc is read from
            ' SelectedDocument on the next lines.
            If QP.LoadFromVariant(PDF_Variant, "") = 1 Then
                NormalisePDFPages(QP)
                DestDoc = QP.SelectedDocument
                ' Only the first page of the stamp is kept. A 4-page stamp calls DeletePages(2,
                ' 3).
                If CInt(QP.pagecount) > 1 Then QP.DeletePages(2, (CInt(QP.pagecount) - 1))

                If QP.SelectDocument(CurrenSelectedDocument) = 1 Then

                    ' Merging appends the stamp page to the end of the original document, so the
                    ' captured page is the last one.
                    If QP.MergeDocument(DestDoc) = 1 Then
                        SourcePage = QP.CapturePage(CInt(QP.pagecount))
                        If SourcePage <> 0 Then
                            QP.SelectPage(PageNumber)
                            If QP.DrawCapturedPage(SourcePage, Left, Top, Width, Height) = 1 Then
                                Success = True
                            End If
                        End If

                    End If
                End If

            End If
        End If

        ' The selected page is restored only if one was recorded.
        If CurrenSelectedPage > 0 Then QP.SelectPage(CurrenSelectedPage)

        Err.Clear()

        Return Success

    End Function

    Sub InsertPage(Optional ByVal PageNumber As Integer = 0)
        On Error Resume Next

        If PageNumber < 1 Then PageNumber = Current_Page
        If PageNumber < 1 Then PageNumber = 1
        ' Pages + 1 is allowed, which appends a page. Larger values are capped at Pages, so 9 with
        ' 5 pages becomes 5.
        If PageNumber > (Pages + 1) Then PageNumber = Pages
        QP.insertPages(PageNumber, 1)
        ClearCaches()
        Current_Page = PageNumber

        Err.Clear()
    End Sub


    Function Rotate(Optional ByVal DoRight As Boolean = True, Optional ByVal PageNumber As Integer = -1) As Boolean
        On Error Resume Next
        Dim CurrentPage As Integer
        Dim SourcePage As Integer
        Dim DestPage As Integer
        Dim H, W As Double
        Dim Success As Boolean
        Dim NewDoc As Integer

        CurrentPage = 0
        SourcePage = 0
        DestPage = 0
        H = 0.0
        W = 0.0
        Success = False
        NewDoc = 0


        ' The default of -1 becomes page 1, not the current page.
        If PageNumber < 1 Then PageNumber = 1
        If PageNumber > Pages Then PageNumber = Pages


        CurrentPage = QP.selectedpage
        QP.selectpage(PageNumber)

        W = X(PageNumber)
        H = Y(PageNumber)

        NewDoc = QP.PageCount
        QP.selectpage(NewDoc)


        ' A blank page is appended after the last page to receive the redrawn content.
        DestPage = QP.InsertPages(NewDoc + 1, 1)


        If DestPage > 1 Then
            If QP.SelectPage(DestPage) = 1 Then

                NewDoc = QP.PageCount


                QP.SelectPage(DestPage)
                ' Height and width are passed swapped, so a 600 by 800 page gets an 800 by 600
                ' target.
                If QP.SetPageDimensions(H, W) = 1 Then

                    QP.SelectPage(PageNumber)
                    SourcePage = QP.CapturePage(PageNumber)


                    If SourcePage <> 0 Then

                        If QP.SelectPage(QP.PageCount) = 1 Then
                            If DoRight Then
                                ' A right turn draws at 270 degrees anchored at (0, W). A left
                                ' turn draws at 90 degrees anchored at (H, 0).
                                If QP.DrawRotatedCapturedPage(SourcePage, 0.0, CDbl(W), CDbl(W), CDbl(H), 270) = 1 Then
                                    ' The original page's number and the new last page's index are
                                    ' passed to MovePageTo.
                                    Call MovePageTo(PageNumber, QP.PageCount)
                                    Success = True
                                    Call ClearCaches()

                                End If

                            Else

                                If QP.DrawRotatedCapturedPage(SourcePage, CDbl(H), 0.0, CDbl(W), CDbl(H), 90) = 1 Then
                                    Call MovePageTo(PageNumber, QP.PageCount)

                                    Success = True
                                    Call ClearCaches()
                                End If

                            End If
                        End If

                    End If

                End If

            End If
        End If

        If CurrentPage > 0 Then QP.selectpage(CurrentPage)


        Err.Clear()
        Return Success
    End Function


    ReadOnly Property BookMarkCount() As Integer
        Get
            On Error Resume Next
            Dim Count As Integer
            Err.Clear()
            Count = QP.OutlineCount
            ' A failed read or a count below 1 both report 0.
            If Err.Number <> 0 Or Count < 1 Then
                Err.Clear()
                Count = 0

            End If
            Err.Clear()
            Return Count
        End Get
    End Property
    Private Function LoadFrom(ByVal FilePath As String, ByVal Pass As String) As Integer
        On Error Resume Next

        Dim Success As Integer
        ' A path containing a backslash is loaded as a file, and the literal "mem" loads
        ' MemVariant. Any other value leaves Success at 0.
        If InStr(FilePath, "\") > 0 And FilePath <> "mem" Then
            Success = QP.loadfromfile(FilePath, Pass)
            If Success = 1 Then
                NormalisePDFPages(QP)
            End If

        ElseIf FilePath = "mem" Then
            Success = QP.loadfromVariant(MemVariant, Pass)
            If Success = 1 Then
                NormalisePDFPages(QP)
            End If

        End If


        Err.Clear()
        Return Success

    End Function

    Private Sub RemoveSubmitButton(ByRef PDFWorker As Object)
        On Error Resume Next
        Dim FC, Result As Integer
        Dim Serial As Long
        Result = 0
        Serial = 0
        FC = PDFWorker.FormFieldCount
        If FC > 0 Then
            Serial = 0
            ' Serial is reset before each lookup, so a lookup that errors cannot reuse the earlier
            ' value. A result of 0 means no field was found.
            Serial = PDFWorker.FindFormFieldByTitle("SelravioFormSubmitButton")
            If Serial <> 0 Then PDFWorker.DeleteFormField(Serial)
            Serial = 0
            Serial = PDFWorker.FindFormFieldByTitle("SelravioFormSaveButton")
            If Serial <> 0 Then PDFWorker.DeleteFormField(Serial)

        End If

        Err.Clear()

    End Sub

End Class
