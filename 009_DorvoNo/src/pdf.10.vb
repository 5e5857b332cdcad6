' Adds an image file to a page of QP, exposes a password property that raises OpenPass, renders
' RichTextBox text onto a device context in chunks, rewrites PDF information fields through
' PDFLib, and renders a page to a device context through a late-bound COM document component. The
' shared flag FoundPilot records that the component was created and accepted its license data;
' HasPilot and Render2DC_pilot both set it, and HasPilot then skips creating it again. Addimage
' and Render2DC_pilot use On Error Resume Next, so a failing call falls through and shows up only
' as a False result.
Imports System.IO
Imports System.Web
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports SelravioCom
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Class pdf


    ''' <summary>
    ''' Returns True only when QP.AddImageFromFile gives an index above zero and QP.FitImage then
    ''' returns 1. An empty path or a missing file returns False without touching any page.
    ''' </summary>
    Public Function Addimage(ByVal ImagePath As String, ByVal PageNumber As Integer, ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, Optional ByVal Scaled As Boolean = False) As Boolean
        On Error Resume Next


        Dim PictureIndex As Integer = -1
        Dim ImageType As String
        Dim El_CodecID As Integer
        Dim qpImageIndex As Integer = -1
        Dim RetVal_B As Boolean

        Dim ReturnValue As Double
        Dim imH As Double
        Dim imW As Double
        Dim selImgVar As Object

        RetVal_B = False

        ImageType = ""
        El_CodecID = 0
        ReturnValue = 0
        imH = 0
        imW = 0

        If ImagePath <> "" Then
            If File.Exists(ImagePath) = True Then

                ' The extension is the text after the last dot, lowercased, so "C:\img\Logo.PNG"
                ' gives "png" and codec 2. A path with no dot yields the whole path, which falls
                ' through to codec 0.
                ImageType = LCase(Split(ImagePath, ".")(UBound(Split(ImagePath, "."))))

                If ImageType = "wmf" Or ImageType = "emf" Or ImageType = "tiff" Or ImageType = "tif" Or ImageType = "fax" Then
                    'if its any of these use the QualityPrint
                    El_CodecID = -1
                ElseIf ImageType = "png" Then
                    'for PNG files use elcodec 2 as its a split file
                    El_CodecID = 2
                Else
                    'for the reamining file types use the Selravio raster operations procs
                    El_CodecID = 0
                End If

                'set the page
                If PageNumber < 1 Then PageNumber = Current_Page
                ' A page of zero or less takes Current_Page, and the result is then forced into 1
                ' to QP.pagecount, so a request for page 7 in a 5-page document becomes 5.
                If PageNumber < 1 Then PageNumber = 1
                If PageNumber > QP.pagecount Then PageNumber = QP.pagecount

                ' PictureIndex holds the page selected before the switch, not an image index, so
                ' the selectpage call at the end can pass it back.
                PictureIndex = QP.selectedpage


                'change to new page for insert - requires security settings reset
                QP.selectpage(PageNumber)
                'compress
                QP.size = 1
                qpImageIndex = QP.AddImageFromFile(ImagePath, El_CodecID)


                'set the image - index starts with one
                If qpImageIndex > 0 Then
                    selImgVar = QP.selectImage(qpImageIndex)
                    imH = QP.ImageHeight
                    imW = QP.ImageWidth
                    ' Scaled only changes the fourth and fifth FitImage arguments (1,1 against
                    ' 0,0). In both branches success is a return value of 1.
                    If Scaled = True Then
                        selImgVar = QP.FitImage(Left, Top, Width, Height, 1, 1, 0)
                        'came back scaled so we are done
                        If selImgVar = 1 Then RetVal_B = True
                    Else

                        selImgVar = QP.FitImage(Left, Top, Width, Height, 0, 0, 0)
                        If selImgVar = 1 Then RetVal_B = True
                    End If
                End If


                'change back to original page for insert - requires security settings reset
                WriteEvalString()
                ' This runs whenever the file exists, whether or not the image was added, and
                ' comes after WriteEvalString.
                Call QP.selectpage(PictureIndex)


            End If
        End If

        Return RetVal_B

    End Function


    ''' <summary>
    ''' Assigning an empty string keeps the stored password but still raises OpenPass with it if one
    ''' is set. For example, after "abc" has been set, assigning "" raises OpenPass("abc").
    ''' </summary>
    Property PDFPass As String
        Get
            Return pass
        End Get
        Set(ByVal Value As String)
            If Value <> "" Then
                pass = Value
            End If
            If pass <> "" Then
                RaiseEvent OpenPass(pass)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Each call to rtf2dc.ImprimeRtfBox starts at the position the previous call returned. The
    ''' loop stops on a return of 0 or a position past the last character, and the text length caps
    ''' the number of calls. True is returned whenever the loop ends.
    ''' </summary>
    Public Function RenderRTF2DC(ByVal hDC As IntPtr, ByRef rtfBox As RichTextBox) As Boolean
        Dim i As Int32 = 0
        Dim pos As Int32 = -1
        Dim posprecedente As Int32

        posprecedente = 0
        For i = 1 To rtfBox.Text.Length
            pos = rtf2dc.ImprimeRtfBox(hDC, rtfBox, posprecedente, -1, 1)
            If pos = 0 Then Exit For
            If pos > rtfBox.Text.Length - 1 Then Exit For
            posprecedente = pos
        Next
        Return True
    End Function


    ''' <summary>
    ''' The caller's array is replaced only if the load succeeded and the saved output is longer
    ''' than 100 bytes; otherwise PDF_Data keeps its original bytes. It is ByRef so the caller sees
    ''' the new array.
    ''' </summary>
    Private Sub ChangeCreator(ByRef PDF_Data() As Byte)
        Dim VerifyPilot As Boolean
        Dim BNewPDF As Byte()
        BNewPDF = Nothing

        Dim oDoc As System.Object
        oDoc = PDFLib("")

        Err.Clear()
        VerifyPilot = oDoc.LoadFromVariant(PDF_Data, "")

        If VerifyPilot = True Then
            NormalisePDFPages(oDoc)

            oDoc.SetInformation(1, "Selravio PDF Reader")
            oDoc.SetInformation(5, "Selravio PDF Reader")
            oDoc.SetInformation(6, "Selravio PDF Reader")
            BNewPDF = oDoc.SaveToVariant()

            If BNewPDF.Length > 100 Then
                PDF_Data = BNewPDF
            End If

        End If
        Err.Clear()

    End Sub

    ''' <summary>
    ''' A failed check is not cached, so every later call tries to create the component again. True
    ''' needs SetLicenseData to return eeNoError with no error raised.
    ''' </summary>
    Public ReadOnly Property HasPilot() As Boolean
        Get
            On Error Resume Next
            Dim RetVal_B As Boolean = False

            If FoundPilot = True Then
                RetVal_B = True
                Return RetVal_B

            End If
            Dim Objspace As System.Object = Nothing
            Err.Clear()
            Objspace = CreateObject("PDFCreatorPilot.PDFDocument4")
            If Objspace Is Nothing Or Err.Number <> 0 Then
                RetVal_B = False
                Return RetVal_B
            End If
            If Objspace.SetLicenseData("Selravio Limited", "YOUR-LICENSE-KEY") = ErrorCodes.eeNoError Then
                If Err.Number = 0 Then
                    FoundPilot = True
                    RetVal_B = True
                    Return RetVal_B
                Else
                    RetVal_B = False
                    Return RetVal_B
                End If
            Else
                RetVal_B = False
                Return RetVal_B
            End If

        End Get
    End Property


    Private Function Render2DC_pilot(ByVal DeviceContext As IntPtr, ByVal DPI As Long, Optional ByVal PageNumber As Long = 1) As Boolean
        On Error Resume Next

        Dim oDoc As System.Object
        Dim POut_Data_B() As Byte
        Dim BoundHandle As System.Runtime.InteropServices.GCHandle
        Dim MarkerHandlePtr As IntPtr
        Dim RetVal_B, RError As Boolean

        Dim ptr_Data As IntPtr


        RError = True
        oDoc = Nothing

        ' QP.Decrypt runs before QP.SaveToVariant, so the saved bytes reflect that call. Nothing
        ' in this method restores the earlier status.
        If QP.EncryptionStatus > 0 Then
            QP.Decrypt()
        End If

        POut_Data_B = QP.SaveToVariant()
        ptr_Data = System.Runtime.InteropServices.Marshal.AllocHGlobal(POut_Data_B.Length)
        System.Runtime.InteropServices.Marshal.Copy(POut_Data_B, 0, ptr_Data, POut_Data_B.Length)

        ' The array is pinned so the address passed to OpenFromBlob stays valid while the
        ' component reads it. The handle is freed only after oDoc has been cleared and released.
        BoundHandle = System.Runtime.InteropServices.GCHandle.Alloc(POut_Data_B, Runtime.InteropServices.GCHandleType.Pinned)
        MarkerHandlePtr = BoundHandle.AddrOfPinnedObject()


        oDoc = CreateObject("PDFCreatorPilot.PDFDocument4")

        ' A creation error, a missing object or output under 100 bytes skips rendering, leaving
        ' RetVal_B False.
        If oDoc Is Nothing Or Err.Number <> 0 Or POut_Data_B.Length < 100 Then
            RError = True
        Else

            If oDoc.SetLicenseData("Selravio Limited", "YOUR-LICENSE-KEY") = ErrorCodes.eeNoError Then
                If Err.Number = 0 Then
                    FoundPilot = True
                    oDoc.clear()
                    Err.Clear()

                    If oDoc.OpenFromBlob(MarkerHandlePtr, "") = 0 Then
                        If Err.Number = 0 Then
                            If oDoc.DrawPageToDC(DeviceContext, PageNumber, 1, 1, True) = 0 Then
                                RetVal_B = True
                            Else
                                RError = True
                            End If
                        Else
                            MsgBox(Err.Description)
                            RError = True
                        End If
                    End If
                Else
                    RError = True
                End If
            End If
        End If
        ' Cleanup runs on every path. If oDoc is Nothing these calls raise errors that On Error
        ' Resume Next skips.
        oDoc.clear()
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oDoc)
        oDoc = Nothing
        System.Runtime.InteropServices.Marshal.FreeHGlobal(ptr_Data)
        If BoundHandle.IsAllocated Then BoundHandle.Free()

        Err.Clear()
        If RError = True Then
            Err.Clear()
        End If

        Err.Clear()
        ' True comes only from DrawPageToDC returning 0. RError never affects the result.
        Return RetVal_B

    End Function


End Class
