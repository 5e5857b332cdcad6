' Converts the contents of a RichTextBox into PDF bytes by drawing the rich text onto a device
' context that a PDF component supplies, then collecting the document that results. RenderRTF2PDF
' reads a render mode from the registry. For modes 0 to 2 it drives a late-bound COM PDF document
' and passes the output through a temporary file. For higher modes, or whenever that path fails,
' it hands the same arguments to RenderRTF2PDF_ised, which draws on PDFLib canvas DCs and merges
' one document per page. Both paths draw with rtf2dc.ImprimeRtfBox and pass its returned character
' index forward to paginate, and both return the bytes through the ByRef array.
Imports AloPDFLib
Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Schema
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Web.Mail
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Web.HttpUtility
Imports Microsoft.VisualBasic
Imports System.Security.Cryptography.X509Certificates
Imports System.Globalization.CultureInfo

Partial Public Class pdf



    ''' <summary>
    ''' On Error Resume Next swallows every failure, so the function returns False unless a success
    ''' branch sets it.
    ''' </summary>
    Public Function RenderRTF2PDF(ByRef rtfBox As System.Windows.Forms.RichTextBox, ByRef PDFVariant() As Byte, Optional ByVal DPI As Integer = 72, Optional ByVal MultiPage As Boolean = False, Optional ByVal zoom As Single = 1) As Boolean
        On Error Resume Next
        Dim hDC As Integer
        Dim DCFromPilotError As Boolean
        Dim lastchar As Integer
        Dim endchar As Integer
        Dim dcId As Integer
        Dim canvasdcError As Boolean
        Dim oDoc As Object = Nothing
        Dim t As String
        Dim renderError As Boolean = False
        Dim PilotFile As String

        PilotFile = regi.TempFile
        hDC = 0
        lastchar = -1
        endchar = 0
        dcId = 0
        DCFromPilotError = False
        canvasdcError = False
        ' The machine-wide value is read first, and the per-user value only when that is empty; if
        ' both are empty the mode defaults to "0".
        t = regi.RegRead("HKLM\Software\Selravio\PDF\RenderMode")

        Dim renderMode As Integer = 0
        If t = "" Then t = regi.RegRead("HKCU\Software\Selravio\PDF\RenderMode")
        If t = "" Then t = "0"
        Err.Clear()
        ' A non-numeric value makes CInt raise an error that Resume Next lets through, so Err is
        ' checked and the mode is forced to 0: "abc" gives 0, while "3" sends the call straight to
        ' the fallback.
        renderMode = CInt(t)
        If Err.Number <> 0 Then
            Err.Clear()
            renderMode = 0
        End If

        If renderMode > 2 Then
            RenderRTF2PDF = RenderRTF2PDF_ised(rtfBox, PDFVariant, DPI, MultiPage, zoom)
            Exit Function
        End If


        Err.Clear()
        ' If creation fails, oDoc is left as Nothing or Err is set, and both cases are routed to
        ' the fallback.
        oDoc = CreateObject("PDFCreatorPilot.PDFDocument4")

        If (oDoc Is Nothing) Or (Err.Number <> 0) Then
            renderError = True
        Else

            ' Rendering continues only when this call returns 0 and no error is pending; any other
            ' outcome clears the object and sets renderError.
            If oDoc.SetLicenseData("Selravio Limited", "YOUR-LICENSE-KEY") = 0 Then
                If Err.Number = 0 Then
                    FoundPilot = True

                    ' Page size is the control size divided by zoom: Width 800 with zoom 2 gives
                    ' PageWidth 400, and CInt rounds any fraction.
                    If zoom <> 1 Then
                        oDoc.PageWidth = CInt(rtfBox.Width / zoom)
                        oDoc.PageHeight = CInt(rtfBox.Height / zoom)

                    Else
                        oDoc.PageWidth = CInt(rtfBox.Width)
                        oDoc.PageHeight = CInt(rtfBox.Height)
                    End If
                    renderError = False
                    oDoc.AutoCreateURL = True
                    'options para este modo
                    oDoc.UseScreenBasedDC = True
                    oDoc.FontEmbedStyle = 1
                    oDoc.ParagraphAlign = 0
                    oDoc.TextAlign = 0

                    Err.Clear()
                    If Err.Number = 0 Then
                        ' The loop ends only when canvasdcError is set. That happens when GetDC
                        ' fails, when drawing finishes, or when MultiPage is False, so single-page
                        ' mode makes exactly one pass.
                        Do
                            If Not canvasdcError Then
                                Err.Clear()

                                ' Only the first pass fetches a DC here; each later pass reuses
                                ' the DC obtained after NewPage at the end of the previous pass.
                                dcId += 1
                                If dcId = 1 Then
                                    hDC = 0

                                    Err.Clear()
                                    hDC = oDoc.GetDC
                                End If
                                ' When GetDC fails, the document is dropped and MultiPage is
                                ' cleared, so the fallback that follows renders only one page.
                                If Err.Number <> 0 Then
                                    renderError = True
                                    oDoc.clear
                                    oDoc = Nothing
                                    dcId = 65111
                                    MultiPage = False
                                    canvasdcError = True
                                Else
                                    'render text in DC
                                    lastchar = rtf2dc.ImprimeRtfBox(CType(hDC, IntPtr), rtfBox, endchar, -1, zoom)
                                    DCFromPilotError = True
                                    ' Each new page repeats the size and text options of the first
                                    ' page before a DC is requested for it, and a zero handle
                                    ' stops the loop.
                                    If lastchar > 0 And MultiPage Then
                                        oDoc.NewPage()
                                        If zoom <> 1 Then
                                            oDoc.PageWidth = CInt(rtfBox.Width / zoom)
                                            oDoc.PageHeight = CInt(rtfBox.Height / zoom)
                                        Else
                                            oDoc.PageWidth = CInt(rtfBox.Width)
                                            oDoc.PageHeight = CInt(rtfBox.Height)
                                        End If
                                        oDoc.ParagraphAlign = 0
                                        oDoc.FontEmbedStyle = 1
                                        oDoc.TextAlign = 0
                                        endchar = lastchar
                                        hDC = 0
                                        oDoc.UseScreenBasedDC = True
                                        hDC = oDoc.GetDC
                                        If hDC = 0 Then canvasdcError = True
                                    Else
                                        canvasdcError = True
                                    End If
                                End If
                            End If
                        Loop Until canvasdcError


                        ' The metadata is set both through the ANSI setters and through the
                        ' Unicode properties.
                        oDoc.SetAuthor("Selravio PDF Reader", 0)
                        oDoc.SetCreator("Selravio PDF Reader", 0)
                        oDoc.SetProducer("Selravio PDF Reader", 0)
                        oDoc.UnicodeAuthor = "Selravio PDF Reader"
                        oDoc.UnicodeCreator = "Selravio PDF Reader"
                        oDoc.UnicodeProducer = "Selravio PDF Reader"
                        ' The document is written to the temporary path from regi.TempFile, read
                        ' back as bytes and passed to ChangeCreator.
                        oDoc.SaveToFile(PilotFile, False)
                        oDoc.clear
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(oDoc)
                        oDoc = Nothing


                        If File.Exists(PilotFile) Then
                            PDFVariant = File_Input_Output.FileIO.File(PilotFile, False)
                            ChangeCreator(PDFVariant)
                            ' Output of 100 bytes or fewer does not count as success, although
                            ' PDFVariant still holds it.
                            If PDFVariant.Length > 100 Then
                                RenderRTF2PDF = True
                            End If
                            System.IO.File.Delete(PilotFile)
                        End If


                    Else
                        renderError = True
                        oDoc.clear
                        oDoc = Nothing
                    End If


                Else
                    renderError = True
                    oDoc.clear
                    oDoc = Nothing
                End If

            Else
                renderError = True
                oDoc.clear
                oDoc = Nothing
            End If
            Err.Clear()
        End If
        Err.Clear()

        ' The fallback receives the same arguments, and its result replaces this function's return
        ' value.
        If renderError Then
            RenderRTF2PDF = RenderRTF2PDF_ised(rtfBox, PDFVariant, DPI, MultiPage, zoom)
        End If
        ' The temporary file is deleted again here in case it was written but the read-back branch
        ' did not run.
        If System.IO.File.Exists(PilotFile) Then

            System.IO.File.Delete(PilotFile)

        End If
        oDoc = Nothing
        Err.Clear()

    End Function
    ''' <summary>
    ''' Each LoadFromCanvasDc adds a separate document to the PDFLib object's list, and these
    ''' documents are addressed by number through SelectedDocument and SelectDocument.
    ''' </summary>
    Private Function RenderRTF2PDF_ised(ByRef rtfBox As System.Windows.Forms.RichTextBox, ByRef PDFVariant() As Byte, Optional ByVal DPI As Integer = 72, Optional ByVal MultiPage As Boolean = False, Optional ByVal zoom As Single = 1) As Boolean
        On Error Resume Next
        Dim hDC As Integer
        Dim lastchar As Integer
        Dim endchar As Integer
        Dim dcId As Integer
        Dim pdfDocNumber As Integer = 0
        Dim oDoc As Object
        Dim npdf2deletefromlist As Integer
        Dim pw, ph As Integer
        Dim lastPDFDocLoaded As Integer = 0
        hDC = 0
        lastchar = -1
        endchar = 0
        ' pw and ph are Integers, so any zoom division assigned to them is rounded.
        oDoc = PDFLib("")
        pw = rtfBox.Width
        ph = rtfBox.Height
        dcId = 0
        RenderRTF2PDF_ised = False
        If MultiPage Then
            ' The loop stops when drawing returns 0 or less, or after 65000 passes.
            Do
                dcId += 1

                If zoom <> 1 Then
                    pw = rtfBox.Width / zoom
                    ph = rtfBox.Height / zoom
                End If
                ' Each page is drawn into a fresh pw by ph canvas, and LoadFromCanvasDc then turns
                ' that canvas into a new selected document.
                hDC = oDoc.GetCanvasDC(pw, ph)

                'render text in DC
                lastchar = rtf2dc.ImprimeRtfBox(CType(hDC, IntPtr), rtfBox, endchar, -1, zoom)
                oDoc.LoadFromCanvasDc(72, 0)
                ' The first page's document becomes the base, and success is set here only if the
                ' whole text fitted on it, meaning the return is 0.
                If pdfDocNumber = 0 Then
                    pdfDocNumber = oDoc.SelectedDocument
                    If lastchar = 0 Then RenderRTF2PDF_ised = True
                Else
                    ' For each later page, the new document's number is kept, the base is
                    ' reselected and the new page is merged into it; success requires both calls
                    ' to return 1.
                    lastPDFDocLoaded = oDoc.SelectedDocument
                    If oDoc.SelectDocument(pdfDocNumber) = 1 Then
                        If oDoc.MergeDocument(lastPDFDocLoaded) = 1 Then
                            RenderRTF2PDF_ised = True
                        End If

                    End If
                End If
                If lastchar > 0 Then

                    endchar = lastchar

                End If
            Loop Until lastchar <= 0 Or dcId >= 65000

            oDoc.SetInformation(1, "Selravio PDF Reader")
            oDoc.SetInformation(5, "Selravio PDF Reader")
            oDoc.SetInformation(6, "Selravio PDF Reader")

            ' This saves the selected document, which is normally the base after a merge or the
            ' first page alone.
            PDFVariant = oDoc.SaveToVariant()


            oDoc.RemoveDocument(pdfDocNumber)
        Else
            If zoom <> 1 Then
                ' For example, 800 / 1.5 = 533.33 is stored as 533.
                pw = pw / zoom
                ph = ph / zoom
            End If
            hDC = oDoc.GetCanvasDC(pw, ph)
            ' A zero handle means no canvas was created, so the function returns False.
            If hDC Then

                lastchar = rtf2dc.ImprimeRtfBox(CType(hDC, IntPtr), rtfBox, endchar, -1, zoom)
                ' A single page counts as success only when drawing ends (a return below 1) or
                ' reports an index past the last character; if text remains, the function returns
                ' False and PDFVariant is left untouched.
                If lastchar < 1 Or lastchar > rtfBox.Text.Length - 1 Then
                    RenderRTF2PDF_ised = True
                    oDoc.LoadFromCanvasDc(72, 0)

                    npdf2deletefromlist = oDoc.SelectedDocument

                    oDoc.SetInformation(1, "Selravio PDF Reader")
                    oDoc.SetInformation(5, "Selravio PDF Reader")
                    oDoc.SetInformation(6, "Selravio PDF Reader")
                    PDFVariant = oDoc.SaveToVariant()

                    ' This removes the document just loaded from the canvas, now that its bytes
                    ' are saved.
                    oDoc.RemoveDocument(npdf2deletefromlist)
                End If
            Else
                RenderRTF2PDF_ised = False
            End If

        End If

        ' The COM reference is released on every path, because Resume Next always reaches this
        ' point.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oDoc)
        oDoc = Nothing
        Err.Clear()

    End Function


End Class
