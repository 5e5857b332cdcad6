' Loads a document into the shared QP object and exposes its pages for drawing and measuring.
' Setting PDFFile converts non-PDF input with MakePDF and loads from disk or from MemVariant,
' trying several passwords. It then decrypts and raises the encryption events, and records PDFPath
' only when the load yields at least one page. Render2DC, X, Y and PDFImage work on that loaded
' document and return to the previously selected page afterwards. Current_Page, pass and
' FingerPrint are shared state that these members set for the rest of the class.
Option Explicit On
Imports System.IO
Imports System.IO.Compression
Imports System.Security
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text

Partial Public Class pdf

    Public Property PDFFile() As String
        Get
            Return PDFPath
        End Get
        Set(ByVal value As String)
            ' Errors from every step are swallowed here, so a failed load shows only as
            ' DocumentLoaded staying False and PDFPath staying empty.
            On Error Resume Next
            Dim ext As String
            Dim HasError As Boolean = False
            Dim DocumentLoaded As Boolean = False
            Dim Reload As Boolean = False

            ext = ""
            Dim SelectDoc As Long
            Dim sameDoc As Boolean = False
            SelectDoc = QP.SelectedDocument
            ' A selected document id above 1 or below -1 is removed before anything new is loaded,
            ' while the values -1, 0 and 1 are left in place.
            If SelectDoc > 1 Or SelectDoc < -1 Then
                QP.RemoveDocument(SelectDoc)
            End If

            ' The state is reset before loading, so any early exit leaves the object reporting no
            ' file and no encryption.
            PDFPath = ""

            FingerPrint = ""
            RaiseEvent DocumentIs_NotEncrypted()

            If value <> "" Then
                ' The extension is the text after the last dot, lowercased, so "Report.Final.DOCX"
                ' gives "docx" and a value with no dot gives the whole value.
                ext = LCase(Split(value, ".")(UBound(Split(value, "."))))
                If ext <> "pdf" And ext <> "mem" Then
                    ' Any extension other than pdf or mem is passed to MakePDF, but value itself
                    ' is not reassigned, so the load below still uses the same path.
                    MakePDF(value, ext, "")
                    ext = LCase(Split(value, ".")(UBound(Split(value, "."))))
                End If
            End If

            If value <> "" Then
                ' The literal value "mem" selects loading from MemVariant instead of from a file
                ' on disk.
                If File.Exists(value) Or value = "mem" Then
                    Err.Clear()
                    ' Under Resume Next, the Err check catches a failure raised while reading
                    ' MemVariant.Length. HasError only gates the "mem" branch.
                    If MemVariant.Length > 10 Then
                        If Err.Number = 0 Then
                            HasError = False
                        Else
                            HasError = True
                        End If
                    Else
                        HasError = True
                    End If
                    Err.Clear()
                    If value = "mem" And HasError = False Then
                        If Err.Number = 0 Then
                            ' There are at most four attempts: an empty password, the stored pass,
                            ' then two InputBox prompts. OpenPass is raised only when a non-empty
                            ' password succeeds, and pass is cleared when no password was needed.
                            If QP.LoadFromVariant(MemVariant, "") = 1 Then
                                DocumentLoaded = True
                                NormalisePDFPages(QP)
                                pass = ""
                            Else
                                If QP.LoadFromVariant(MemVariant, pass) = 1 Then
                                    DocumentLoaded = True
                                    NormalisePDFPages(QP)
                                    If pass <> "" Then
                                        RaiseEvent OpenPass(pass)
                                    End If
                                Else
                                    pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                                    If QP.LoadFromVariant(MemVariant, pass) = 1 Then
                                        DocumentLoaded = True
                                        NormalisePDFPages(QP)
                                        If pass <> "" Then
                                            RaiseEvent OpenPass(pass)
                                        End If
                                    Else
                                        pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                                        If QP.LoadFromVariant(MemVariant, pass) = 1 Then
                                            DocumentLoaded = True
                                            NormalisePDFPages(QP)
                                            If pass <> "" Then
                                                RaiseEvent OpenPass(pass)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' If sameDoc is True after this call and an object came back, that object
                        ' replaces QP. If sameDoc is True but the object is Nothing, sameDoc takes
                        ' Reload, which is still False here, so the file is loaded normally.
                        Dim objpdf As Object = SecureLoadPDF(value, sameDoc, Nothing)
                        If sameDoc = True Then
                            If objpdf Is Nothing Then
                                sameDoc = Reload
                            End If
                        End If
                        If sameDoc = True Then
                            QP = objpdf
                            NormalisePDFPages(QP)
                            DocumentLoaded = True
                        Else
                            ' This path repeats the memory path's four password attempts, using
                            ' LoadFromFile on the path instead.
                            If QP.LoadFromFile(value, "") = 1 Then
                                NormalisePDFPages(QP)
                                DocumentLoaded = True
                                pass = ""
                            Else
                                If QP.LoadFromFile(value, pass) = 1 Then
                                    DocumentLoaded = True
                                    NormalisePDFPages(QP)
                                    If pass <> "" Then
                                        RaiseEvent OpenPass(pass)
                                    End If
                                Else
                                    pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                                    If QP.LoadFromFile(value, pass) = 1 Then
                                        DocumentLoaded = True
                                        NormalisePDFPages(QP)
                                        If pass <> "" Then
                                            RaiseEvent OpenPass(pass)
                                        End If
                                    Else
                                        pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                                        If QP.LoadFromFile(value, pass) = 1 Then
                                            DocumentLoaded = True
                                            NormalisePDFPages(QP)
                                            If pass <> "" Then
                                                RaiseEvent OpenPass(pass)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If DocumentLoaded = True Then
                        ' The fingerprint is read before Decrypt, and the Encrypted event is
                        ' raised only when that fingerprint is non-empty.
                        If QP.EncryptionStatus > 0 Then
                            FingerPrint = QP.GetEncryptionFingerprint
                            QP.Decrypt()
                            If FingerPrint <> "" Then
                                RaiseEvent DocumentIs_Encrypted()
                            Else
                                RaiseEvent DocumentIs_NotEncrypted()
                            End If
                        Else
                            RaiseEvent DocumentIs_NotEncrypted()
                        End If

                        ' A loaded document with no pages is removed and the state is reset, so
                        ' PDFPath is set only for a document with at least one page.
                        If QP.pagecount < 1 Then
                            Reload = True
                        End If
                        If Reload = True Then
                            QP.RemoveDocument(QP.SelectedDocument)
                            PDFPath = ""
                            FingerPrint = ""
                            RaiseEvent DocumentIs_NotEncrypted()
                        Else
                            PDFPath = value
                        End If
                    End If
                End If
            End If
            Err.Clear()
        End Set
    End Property
    Public Function Render2DC(ByVal DeviceContext As IntPtr, ByVal DPI As Long, Optional ByVal PageNumber As Long = 1) As Boolean
        Render2DC = False
        Try
            Dim SelectedOldPage As Long = 1
            Dim SelectDoc As Object
            SelectDoc = QP.SelectedDocument
            ' Drawing proceeds when a path is set or a document id outside -1..1 is selected.
            ' SelectDoc is an Object, so these comparisons are late-bound.
            If PDFPath <> "" Or SelectDoc > 1 Or SelectDoc < -1 Then
                ' A page beyond the last one is clamped, so page 9 of a 5-page document draws page
                ' 5. Numbers below 1 are not clamped, and drawing then depends on selectpage
                ' returning 1.
                If PageNumber > QP.pagecount Then PageNumber = QP.pagecount
                SelectedOldPage = QP.SelectedPage

                If QP.selectpage(PageNumber) = 1 Then
                    QP.selectRenderer(1)
                    QP.SetGDIPlusOptions(0, 1)
                    QP.SetGDIPlusOptions(1, 1)
                    QP.SetGDIPlusOptions(1, 1)
                    ' The result is True only when renderpagetodc returns 1. Any exception is
                    ' caught and leaves the result False.
                    If QP.renderpagetodc(DPI, PageNumber, DeviceContext) = 1 Then Render2DC = True
                End If
                ' Current_Page records the clamped page even when selection failed, and the
                ' earlier selection is restored so callers keep their page.
                Current_Page = PageNumber
                QP.SelectPage(SelectedOldPage)
            End If
        Catch ex As Exception
        End Try
    End Function


    Public ReadOnly Property Pages() As Integer
        Get
            On Error Resume Next
            Dim numpages As Long = 0
            ' The page count falls back to 0 when reading it raises, for example when no document
            ' is loaded.
            numpages = QP.pagecount
            If Err.Number <> 0 Then
                numpages = 0
            End If
            Err.Clear()
            Return numpages
        End Get
    End Property
    Public ReadOnly Property X(Optional ByVal PageNumber As Long = 1) As Integer
        Get
            Dim SelectedOldPage As Long = 1
            Dim BoxPosition As Long = 0
            ' The same clamping applies here: a page past the end reads the last page's box.
            If PageNumber > QP.pagecount Then PageNumber = QP.pagecount
            SelectedOldPage = QP.SelectedPage
            If QP.selectpage(PageNumber) = 1 Then
                ' The value comes from GetPageBox(2, 2) on the selected page and stays 0 when the
                ' page cannot be selected. The Long is narrowed to Integer on return.
                BoxPosition = QP.GetPageBox(2, 2)
            End If
            QP.SelectPage(SelectedOldPage)
            ' Unlike Y, this getter also updates Current_Page.
            Current_Page = PageNumber
            Return BoxPosition
        End Get
    End Property
    Public ReadOnly Property Y(Optional ByVal PageNumber As Long = 1) As Integer
        Get
            Dim SelectedOldPage As Long = 1
            Dim BoxPosition As Long = 0
            If PageNumber > QP.pagecount Then PageNumber = QP.pagecount
            SelectedOldPage = QP.SelectedPage
            If QP.selectpage(PageNumber) = 1 Then
                ' This mirrors X with GetPageBox(2, 3), but it leaves Current_Page unchanged.
                BoxPosition = QP.GetPageBox(2, 3)
            End If
            QP.SelectPage(SelectedOldPage)
            Return BoxPosition
        End Get
    End Property
    Public ReadOnly Property PDFImage(ByVal width As Long, ByVal ImageFormat As Imaging.ImageFormat, Optional ByVal PageNumber As Long = 1) As Image
        Get
            On Error Resume Next
            Dim MS As New MemoryStream
            If PDFPath <> "" Then
                ' The two-argument PDFImage is saved into a memory stream in the requested format
                ' and read back, so the returned Image carries that encoding.
                PDFImage(width, PageNumber).Save(MS, ImageFormat)
                Dim ret As Image = Drawing.Image.FromStream(MS, True)
                PDFImage = ret
                Current_Page = PageNumber
                ret = Nothing
                MS = Nothing
            End If
            ' The getter returns Nothing when PDFPath is empty or when any step raises.
            Err.Clear()
        End Get
    End Property
End Class
