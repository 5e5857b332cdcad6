' Normalises the pages of an open PDF through a late-bound worker object, reads OCR text from TIFF
' or fax images through a COM OCR object, and signs a PDF through a separately loaded COM
' component. Normalisation and signing run under On Error Resume Next and test Err.Number after
' chosen calls rather than catching exceptions. After a successful signature the signed file
' becomes the current document. Every render, draw and scaled cache is cleared, the old document
' is closed, and events announce the new file name.
Imports System.IO

Partial Public Class pdf

    ''' <summary>
    ''' Selects each page in turn and normalises it when its rotation is non-zero or when
    ''' GetPageBox(1, n) differs from GetPageBox(2, n) for any n from 0 to 5. It then marks the
    ''' catalog and reselects the page that was selected before. A document already marked
    ''' "SelravioNormalised" is skipped unless ForceNormalise is "true".
    ''' </summary>
    Private Sub NormalisePDFPages(ByRef PDFWorker As Object)
        ' If the program was called with parameter /Normalise="true", force normalisation
        On Error Resume Next
        ' The comparison is case-sensitive, so "True" does not force normalisation.
        If ForceNormalise = "true" Then DoForceNormalize = True
        Dim PageID As Integer, NeedsNormalising As Boolean
        Dim Normalised As String, ChangedUnSaved As Boolean = False
        Dim CurrentPage As Integer, DoForce As Boolean = False
        Err.Clear()
        If PDFWorker.PageCount > 0 Then
            If Err.Number = 0 Then
                RemoveSubmitButton(PDFWorker)
                Err.Clear()
                Normalised = PDFWorker.GetCatalogInformation("SelravioNormalised")
                If Normalised = "true" And Not ForceNormalise = "true" Then
                    DoForceNormalize = False
                Else
                    ' A reset to 0 makes the condition below true even for the document processed
                    ' last time.
                    If DoForceNormalize Then lastNormalisePDFPagesID = 0
                    CurrentPage = PDFWorker.SelectedPage
                    ' lastNormalisePDFPagesID holds the id of the last document looped over. If
                    ' document 7 was done before and no force is set, a second call on document 7
                    ' skips the loop.
                    If (lastNormalisePDFPagesID <> PDFWorker.SelectedDocument Or lastNormalisePDFPagesID = 0 Or ForceNormalise = "true") And CurrentPage > 0 Then
                        For PageID = 1 To PDFWorker.PageCount
                            lastNormalisePDFPagesID = PDFWorker.SelectedDocument
                            PDFWorker.SelectPage(PageID)
                            NeedsNormalising = False
                            If PDFWorker.PageRotation <> 0 Then NeedsNormalising = True
                            ' Each comparison runs only while no difference has been found, so
                            ' checking stops at the first mismatch.
                            If Not NeedsNormalising Then If PDFWorker.GetPageBox(1, 0) <> PDFWorker.GetPageBox(2, 0) Then NeedsNormalising = True
                            If Not NeedsNormalising Then If PDFWorker.GetPageBox(1, 1) <> PDFWorker.GetPageBox(2, 1) Then NeedsNormalising = True
                            If Not NeedsNormalising Then If PDFWorker.GetPageBox(1, 2) <> PDFWorker.GetPageBox(2, 2) Then NeedsNormalising = True
                            If Not NeedsNormalising Then If PDFWorker.GetPageBox(1, 3) <> PDFWorker.GetPageBox(2, 3) Then NeedsNormalising = True
                            If Not NeedsNormalising Then If PDFWorker.GetPageBox(1, 4) <> PDFWorker.GetPageBox(2, 4) Then NeedsNormalising = True
                            If Not NeedsNormalising Then If PDFWorker.GetPageBox(1, 5) <> PDFWorker.GetPageBox(2, 5) Then NeedsNormalising = True
                            If ForceNormalise = "true" Then
                                NeedsNormalising = True
                                DoForceNormalize = True
                            End If
                            If NeedsNormalising Or DoForceNormalize Then
                                ChangedUnSaved = True
                                ' NormalizePage acts on the page just selected. The catalog flag
                                ' is written whenever any page is normalised.
                                PDFWorker.NormalizePage(0)
                                PDFWorker.SetCatalogInformation("SelravioNormalised", "true")
                            End If

                        Next
                    End If
                    ' Runs even when the loop was skipped, restoring the caller's page selection.
                    PDFWorker.SelectPage(CurrentPage)
                End If
            End If
        End If
        ' The flag is cleared so that a force set by one call does not carry into the next. The
        ' ForceNormalise string itself is left unchanged.
        DoForceNormalize = False
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Returns an empty string when the path is empty, has another extension, or OCR fails at any
    ''' step. The extension check ignores case, so "scan.TIF" is accepted.
    ''' </summary>
    Private ReadOnly Property OCRText(ByVal TiffPath As String) As String
        Get
            Dim MODIApp As Object = Nothing
            Dim MODIImage As Object = Nothing
            Dim fOCRText As String = "", ReturnStr As String = ""

            If TiffPath <> "" AndAlso (Right(LCase(TiffPath), 5) = ".tiff" Or Right(LCase(TiffPath), 4) = ".tif" Or Right(LCase(TiffPath), 4) = ".fax") Then

                Try
                    MODIApp = CreateObject("MODI.Document")
                    MODIApp.Create(TiffPath)
                    MODIApp.OCR()
                    MODIImage = MODIApp.Images(0)
                    fOCRText = MODIImage.Layout.Text
                    MODIImage = Nothing
                    MODIApp.close()
                    MODIApp = Nothing
                    ' Forces a collection to hasten release of the COM references just dropped.
                    GC.Collect()
                    ReturnStr = fOCRText
                Catch ex As Exception
                    Err.Clear()
                    MODIImage = Nothing
                    If MODIApp IsNot Nothing Then
                        ' The nested Try keeps a failing close during cleanup from escaping the
                        ' property.
                        Try
                            MODIApp.close()
                        Catch
                        End Try
                        MODIApp = Nothing
                        GC.Collect()
                    End If
                    ReturnStr = ""
                End Try


            End If

            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the component's Sign_PDF_EML call returns True. The signature
    ''' rectangle is passed as percentages of X(1) and Y(1).
    ''' </summary>
    Public Function SignDocument(ByVal Document2Sign As String, ByVal TargetDocument As String, Optional ByVal SignPage As Long = 1, Optional ByVal SignInvisible As Boolean = False, Optional ByVal SLeft As Integer = 0, Optional ByVal SigTop As Integer = 0, Optional ByVal SWidth As Integer = 0, Optional ByVal SHeight As Integer = 0) As Boolean
        On Error Resume Next
        Dim Ok_bool As Boolean = False, EmptyMemVariant() As Byte = {}, testPdfEdit As Object
        Dim CurrentPage As Integer = 0
        Dim lLeft As Integer = 0, lTop As Integer = 0, lRight As Integer = 0, lbottom As Integer = 0
        Dim dLeft As Single = 0.0, dTop As Single = 0.0, dRight As Single = 0.0, dbottom As Single = 0.0

        CurrentPage = QP.SelectedPage
        SignDocument = False

        ' With no target, the source file is signed in place.
        If TargetDocument = "" Then TargetDocument = Document2Sign

        ' Both names must end in "pdf" in any case, such as "a.PDF". Otherwise nothing is done and
        ' False is returned.
        If Right(LCase(Document2Sign), 3) = "pdf" And Right(LCase(TargetDocument), 3) = "pdf" Then
            Err.Clear()
            testPdfEdit = SelravioCreateCOMObject.ComLoader.COMObject("aloahapdf.edit", regi.get_commondir() & "aloahapdf.dll", "edit", False)
            If Err.Number = 0 Then
                ' Signing proceeds only when the object was created and reports info greater than
                ' 0 without error.
                If testPdfEdit.info > 0 Then
                    If Err.Number = 0 Then Ok_bool = True
                End If
            End If

            ' A missing height, width or page turns the request into an invisible signature with
            ' all geometry zeroed.
            If SHeight < 1 Or SWidth = 0 Or SignPage < 1 Then
                SLeft = 0
                SigTop = 0
                SHeight = 0
                SWidth = 0
                SignInvisible = True
                SignPage = 0
            End If

            If Ok_bool Then
                If SLeft < 1 And SigTop < 1 And SHeight < 1 And SWidth < 1 Then SignInvisible = True
                ' SignPage is 0 after the checks above for invisible signatures, so CurrentPage
                ' then keeps QP.SelectedPage.
                If SignPage > 0 Then CurrentPage = CInt(SignPage)
                If SignInvisible = True Then
                    SLeft = 0
                    SigTop = 0
                    SHeight = 0
                    SWidth = 0
                    SignPage = 0
                End If
                ' With SLeft 50 and X(1) 200, dLeft is 25. With SigTop 300, SHeight 100 and Y(1)
                ' 400, dbottom is (200 / 400) * 100 = 50.
                dLeft = (SLeft / Me.X(1)) * 100
                dTop = (SigTop / Me.Y(1)) * 100
                dRight = ((SLeft + SWidth) / Me.X(1)) * 100
                dbottom = ((SigTop - SHeight) / Me.Y(1)) * 100

                ' CInt rounds half to even, so 12.5 becomes 12.
                lLeft = CInt(dLeft)
                lTop = CInt(dTop)
                lRight = CInt(dRight)
                lbottom = CInt(dbottom)

                If testPdfEdit.Sign_PDF_EML(Document2Sign, TargetDocument, 0, 0, lLeft, lTop, lRight, lbottom, "", "", "", "") = True Then
                    ' The caches and bitmaps still describe the unsigned file, so they are all
                    ' cleared before the target is loaded.
                    MemVariant = EmptyMemVariant
                    SignDocument = True
                    Me.RenderCache.Page = 0
                    Me.RenderCache.bmp = Nothing
                    Me.RenderCache.DPI = 0
                    Me.RenderCache.PDFPath = ""
                    Me.DrawCache.PDFPath = ""
                    Me.DrawCache.Page = 0
                    Me.DrawCache.DPI = 0
                    Me.DrawCache.bmp = Nothing
                    Me.ScaledCache.PDFPath = ""
                    Me.ScaledCache.Page = 0
                    Me.ScaledCache.DPI = 0
                    Me.ScaledCache.bmp = Nothing

                    BMP = Nothing
                    ScaledBMP = Nothing

                    ' The old document is closed before the paths are reset and the target becomes
                    ' PDFFile.
                    CloseDocument()

                    PDFPass = ""
                    PDFPath = ""
                    FingerPrint = ""
                    Me.PDFFile = TargetDocument
                    PDFPath = TargetDocument
                    ' Shows the signature page if one was given, otherwise the page that was
                    ' selected on entry.
                    QP.SelectPage(CurrentPage)
                    Me.Current_Page = CurrentPage
                    RaiseEvent GotNewFileName(TargetDocument) 'Triggers event
                    RaiseEvent DocumentIs_NotEncrypted()
                Else
                    SignDocument = False
                    ' When signing fails, any existing target file other than the source is deleted.
                    If File.Exists(TargetDocument) AndAlso Not String.Equals(TargetDocument, Document2Sign, StringComparison.OrdinalIgnoreCase) Then File.Delete(TargetDocument)
                End If
            End If
            testPdfEdit = Nothing
        End If
        ' Clears any error swallowed by Resume Next so it does not reach the caller's Err.
        Err.Clear()
    End Function

End Class
