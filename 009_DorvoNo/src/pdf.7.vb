' Exports one page of the loaded document to its own PDF file, renders a page to an image or HTML
' file, exposes the document as a byte array, and copies a page image to the clipboard. Each
' member runs under On Error Resume Next and clears Err before it returns, so failures show up
' only as a False result or a missing file. Page arguments share one fallback: values below 1 or
' above QP.pagecount become QP.currentpage, then Current_Page if still below 1. After saving,
' ExtractCurrentPage reloads the file at PDFPath, asks for a password up to twice if needed, and
' then reselects the previously selected page.
Imports Microsoft.VisualBasic
Imports System.IO
Imports System
Imports System.Web.Mail
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Partial Public Class pdf

    ''' <summary>
    ''' Returns True only when QP.SaveToFile returns non-zero and the file then exists. Both
    ''' FileName and PDFPath must be non-empty, otherwise nothing is touched and False is returned.
    ''' Any existing file at FileName is deleted first, so a failed save leaves no file there.
    ''' </summary>
    Public Function ExtractCurrentPage(ByVal FileName As String, Optional ByVal Page As Integer = -1) As Boolean
        On Error Resume Next
        Dim Selected_Page As Integer
        Dim info As String()
        Dim SC, x As Integer
        Dim load As Boolean
        SC = 0
        Selected_Page = 0
        load = False
        ' ReDim info(6) gives seven slots, indices 0 to 6, which both GetInformation and
        ' SetInformation loops walk.
        ReDim info(6)
        Dim al As Boolean = False
        ' Example: with Page -1 and QP.currentpage 4, Page becomes 4, and Page 20 on a 12-page
        ' document also falls back to 4.
        If Page < 1 Then
            Page = QP.currentpage
        End If
        If Page > QP.pagecount Then
            Page = QP.currentpage
        End If
        If Page < 1 And Current_Page > 0 Then
            Page = Current_Page
        End If
        If FileName <> "" And PDFPath <> "" Then
            If File.Exists(FileName) Then
                File.Delete(FileName)
            End If
            ' The selected page and the info fields are read before QP.ExtractPages, because they
            ' are reapplied after it runs.
            Selected_Page = QP.SelectedPage
            For x = 0 To UBound(info)
                info(x) = QP.GetInformation(x)
            Next
            Err.Clear()
            ' A non-zero result records QP.selectedDocument in SC so it can be passed to
            ' QP.RemoveDocument at the end.
            If QP.ExtractPages(Page, 1) <> 0 Then
                SC = QP.selectedDocument
                QP.CompressPage()
                ' Counting down from QP.EmbeddedFileCount to 1 means each removal cannot shift an
                ' index that is still to be visited.
                For x = QP.EmbeddedFileCount To 1 Step -1
                    QP.RemoveEmbeddedFile(x)
                Next
                Call QP.RemoveGlobalJavaScript()
                Call QP.RemoveUsageRights()
                Call QP.RemoveXFAEntries()
                Call QP.SetDocumentMetadata("")
                Err.Clear()
                ' Every field is written back. Fields 1 to 6 that are blank after trimming get the
                ' suite name, while field 0 keeps whatever was read, even if it is empty.
                For x = 0 To UBound(info)
                    Call QP.SetInformation(x, info(x))
                    If x > 0 Then
                        If Trim(info(x)) = "" Then
                            info(x) = "Selravio PDF Suite"
                            Call QP.SetInformation(x, info(x))
                        End If
                    End If
                Next
                Err.Clear()
                If QP.SaveToFile(FileName) <> 0 Then
                    If File.Exists(FileName) Then
                        al = True
                    End If
                End If
            End If
            ' The reload runs whether or not the save worked. It tries an empty password, then the
            ' stored pass, then up to two typed passwords, and raises OpenPass only when a
            ' non-empty password succeeds.
            If FileName <> "" Then
                If Me.LoadFrom(PDFPath, "") = 1 Then
                    load = True
                    pass = ""
                Else
                    If Me.LoadFrom(PDFPath, pass) = 1 Then
                        load = True
                        If pass <> "" Then
                            RaiseEvent OpenPass(pass)
                        End If
                    Else
                        pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                        If Me.LoadFrom(PDFPath, pass) = 1 Then
                            load = True
                            If pass <> "" Then
                                RaiseEvent OpenPass(pass)
                            End If
                        Else
                            pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                            If Me.LoadFrom(PDFPath, pass) = 1 Then
                                load = True
                                If pass <> "" Then
                                    RaiseEvent OpenPass(pass)
                                End If

                            End If
                        End If
                    End If
                End If
                If QP.EncryptionAlgorithm = 1 Then
                    Call QP.Decrypt()
                End If
            End If
            ' SC stays 0 when extraction failed, so RemoveDocument is skipped.
            If SC <> 0 Then
                Call QP.RemoveDocument(SC)
            End If
            ' Only page numbers above 1 are reselected.
            If Selected_Page > 1 Then
                Call QP.SelectPage(Selected_Page)
            End If
        End If
        Err.Clear()
        Return al
    End Function

    ''' <summary>
    ''' The output format comes from the text after the last dot in FileName, lower-cased and
    ''' trimmed. An unknown extension leaves renderType at -1, so False is returned and no file is
    ''' touched. Example: "Scan.TIF" gives "tif", which maps to renderType 7.
    ''' </summary>
    Public Function SaveCurrentPageAsImage(ByVal FileName As String, Optional ByVal Page As Integer = -1, Optional ByVal DPI As Integer = 300) As Boolean
        On Error Resume Next
        Dim extension, content As String
        Dim bytetyp() As Byte
        Dim cleanbytes() As Byte
        Dim renderType As Integer
        Dim rr As Boolean = False
        extension = ""
        renderType = -1
        content = ""
        ReDim bytetyp(-1), cleanbytes(-1)

        If Page < 1 Then
            Page = QP.currentpage
        End If
        If Page > QP.pagecount Then
            Page = QP.currentpage
        End If
        If Page < 1 And Current_Page > 0 Then
            Page = Current_Page
        End If

        If FileName <> "" Then
            ' Example: "a.b.png" gives "png". A name with no dot is taken whole as the extension,
            ' so it matches only if it equals one of the listed names.
            extension = LCase(Trim(Split(FileName, ".")(UBound(Split(FileName, ".")))))
            If extension <> "" Then
                Select Case extension
                    Case "bmp"
                        renderType = 0
                    Case "jpeg"
                        renderType = 1
                    Case "jpg"
                        renderType = 1
                    Case "wmf"
                        renderType = 2
                    Case "emf"
                        renderType = 8
                        renderType = 3
                    Case "eps"
                        renderType = 4
                    Case "png"
                        renderType = 5
                    Case "gif"
                        renderType = 6
                    Case "tiff"
                        renderType = 7
                    Case "tif"
                        renderType = 7
                    Case "fax"
                        renderType = 7
                    Case "html"
                        renderType = 9
                    Case "htm"
                        renderType = 9
                End Select
            End If
        End If


        If renderType <> -1 Then
            If File.Exists(FileName) Then
                File.Delete(FileName)
            End If
            ' Success needs RenderPageToFile to return 1 and the file to exist afterwards.
            If QP.RenderPageToFile(DPI, Page, renderType, FileName) = 1 Then
                If File.Exists(FileName) Then
                    rr = True
                    ' For HTML output the file is read back as text. If the lower-cased text
                    ' contains the library name, the longer spellings are replaced before the
                    ' shorter ones. This order matters: replacing the short name first would leave
                    ' fragments of the longer names behind.
                    If renderType = 9 Then
                        bytetyp = File_Input_Output.FileIO.File(FileName, False)
                        content = StringHelper.ByteArrayToTextString(bytetyp)
                        If InStr(LCase(content), "quickpdf") > 0 Then
                            content = Replace(content, "QuickPDFLibraryDraw", "Selravio")
                            content = Replace(content, "QuickPDFLibrary", "Selravio")
                            content = Replace(content, "QuickPDF", "Selravio")
                            content = Replace(content, "Quickpdf", "Selravio")
                            bytetyp = cleanbytes
                            bytetyp = StringHelper.TextStringToByteArray(content)
                            ' The rewritten bytes are saved only when there are more than 50 of
                            ' them; otherwise the rendered file stays as it is.
                            If bytetyp.Length > 50 Then
                                File_Input_Output.FileIO.File(FileName, True) = bytetyp
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Err.Clear()
        Return rr
    End Function

    ''' <summary>
    ''' Get calls LoadQPLib when QP is Nothing and returns QP.SaveToVariant.
    ''' </summary>
    Public Property PDFVariant As Byte()
        Get
            On Error Resume Next
            If QP Is Nothing Then
                LoadQPLib()
            End If
            Err.Clear()
            Return QP.SaveToVariant()
        End Get


        Set(ByVal value As Byte())
            On Error Resume Next
            Dim i, ppc As Integer
            Dim selDoc As Object
            i = 0
            Dim al As Boolean = False
            Dim loaded As Integer = 0
            If QP Is Nothing Then
                LoadQPLib()
            End If
            ' The previously selected document is noted before loading and removed once the new
            ' one has loaded. A value of 0 means there was none to remove.
            i = QP.SelectedDocument
            ppc = QP.PageCount
            ' The bytes load with an empty password. If the result is not 1, the property exits
            ' before RemoveDocument, so the earlier document stays.
            loaded = QP.LoadFromVariant(value, "")
            If loaded <> 1 Then
                Err.Clear()
                Exit Property
            End If
            ppc = QP.PageCount
            selDoc = QP.SelectedDocument
            ' NormalisePDFPages runs after a successful load and before the earlier document
            ' number i is removed.
            NormalisePDFPages(QP)
            If i <> 0 Then
                Call QP.RemoveDocument(i)
            End If

            Err.Clear()
        End Set
    End Property

    ''' <summary>
    ''' A WidthInPixel below 10 becomes 300, not the default of 600. QP.SelectedPage is saved first
    ''' and reselected afterwards if it was positive. The image is placed on the clipboard as a
    ''' Bitmap with conversion to other formats turned off.
    ''' </summary>
    Public Sub CopyImage2Clipboard(Optional ByVal Page As Integer = -1, Optional ByVal WidthInPixel As Integer = 600)
        On Error Resume Next
        Dim img As Image
        Dim oDataObj As New DataObject
        Dim sp As Integer = -1
        If WidthInPixel < 10 Then WidthInPixel = 300
        If Page < 1 Then
            Page = QP.currentpage
        End If
        If Page > QP.pagecount Then
            Page = QP.currentpage
        End If
        If Page < 1 And Current_Page > 0 Then
            Page = Current_Page
        End If
        sp = QP.SelectedPage
        img = PDFImage(WidthInPixel, Page)
        oDataObj.SetData(DataFormats.Bitmap, False, img)
        Clipboard.SetDataObject(oDataObj)
        If sp > 0 Then
            Call QP.SelectPage(sp)
        End If
        Err.Clear()
    End Sub

End Class
