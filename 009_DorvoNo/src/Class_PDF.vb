' Loads a PDF either from a file path or from a supplied byte array, checks that the bytes end in
' a recognised end marker and trims anything after it, then opens them in a COM PDF library
' object. If opening without a password fails, the user is prompted (at most twice) and events
' report whether the document is encrypted and which password worked. The pass field carries a
' password between calls: SecureLoadPDF tries it before prompting and clears it after an
' unencrypted load. Errors are absorbed by On Error Resume Next, so each step checks Err.Number
' instead of catching exceptions.
Imports System.Drawing

Partial Public Class pdf

#Region "EventDeclerations"

    ''' <summary>
    ''' Handler signatures for the class events; in this file SecureLoadPDF raises
    ''' DocumentIs_NotEncrypted, DocumentIs_Encrypted and OpenPass.
    ''' </summary>
    Public Delegate Sub Selravio_HighestLicenseCountEventHandler(ByVal theLicenseCount As Integer)
    Public Delegate Sub DocumentIs_EncryptedEventHandler()
    Public Delegate Sub DocumentIs_NotEncryptedEventHandler()
    Public Delegate Sub GotNewFileNameEventHandler(ByVal TheNewFileName As String)
    Public Delegate Sub OpenPassEventHandler(ByVal thePass As String)
    Public Delegate Sub TriggerEventsEventHandler()

    ''' <summary>
    ''' Cache entry that pairs a rendered Bitmap with the PDF path, DPI and page number it was
    ''' produced for.
    ''' </summary>
    Private Structure DrawBMPCache
        Dim PDFPath As String
        Dim DPI As Int64
        Dim Page As Int64
        Dim bmp As Bitmap
    End Structure

#End Region

#Region "Password_Handlers"

#End Region

#Region "Private_Functions_Subs"
#End Region

#Region "Startup"
#Region "SecureLoadPDF"
    ''' <summary>
    ''' If the PDF opens, Events are raised to indecate weather it's encrypted
    ''' </summary>
    ''' <param name="PDFPath">PDF Path</param>
    ''' <param name="DocumentLoaded">Variable to paths by refrerance to show if PDF loaded</param>
    ''' <param name="PDFBytes">PDF Bytes array if PDFPath not supplied</param>
    ''' <returns>ComObject</returns>
    ''' <remarks></remarks>
    Private Function SecureLoadPDF(ByVal PDFPath As String, ByRef DocumentLoaded As Boolean, Optional ByVal PDFBytes() As Byte = Nothing) As Object
        On Error Resume Next
        ' Used as a flag: 1 once the library object exists, then the result of LoadFromVariant,
        ' where only 1 counts as loaded.
        Dim DocLoaded As Integer = 0
        Dim GoodPDf As Boolean = False
        Dim PDF_bytes() As Byte = New Byte() {}


        Dim TempPath As String
        Dim ThePDfLibrary As Object = Nothing

        TempPath = SelravioCreateCOMObject.ComLoader.SelravioTemp()
        GoodPDf = False
        DocumentLoaded = False
        If PDFPath <> "" Then
            If IO.File.Exists(PDFPath) Then
                Err.Clear()
                PDF_bytes = IO.File.ReadAllBytes(PDFPath)
                ' Files of 10 bytes or fewer are rejected before validation, matching the length
                ' test inside CheckPDFBytes.
                If Err.Number = 0 And PDF_bytes.Length > 10 Then
                    ' CheckPDFBytes takes the array ByRef, so PDF_bytes may come back as a
                    ' shorter, trimmed copy, and that copy is what gets loaded.
                    If CheckPDFBytes(PDF_bytes) = True Then
                        If Err.Number = 0 Then
                            GoodPDf = True
                        End If
                    End If
                End If
            End If
        Else
            Err.Clear()
            If PDFBytes IsNot Nothing Then
                If PDFBytes.Length > 0 Then
                    PDF_bytes = PDFBytes
                    If CheckPDFBytes(PDF_bytes) = True Then
                        If Err.Number = 0 Then
                            GoodPDf = True
                        End If
                    End If
                End If
            End If
        End If


        If GoodPDf = False Then
        Else
            ' The library object is only requested once the bytes have passed validation.
            ThePDfLibrary = AloPDFLib.AloPDFLib.SelravioPDFNewLib.Load_PDFCOM("")
            If ThePDfLibrary IsNot Nothing Then
                DocLoaded = 1
            End If

            If DocLoaded <> 0 And Err.Number = 0 Then
                DocLoaded = 0
                ' The first attempt always uses an empty password, so an unencrypted file never
                ' prompts.
                DocLoaded = ThePDfLibrary.LoadFromVariant(PDF_bytes, "")
                If DocLoaded = 1 And Err.Number = 0 Then
                    RaiseEvent DocumentIs_NotEncrypted()
                    pass = ""
                End If
                'look for password
                If DocLoaded = 0 Or Err.Number <> 0 Then
                    ' A password kept from an earlier call is tried first without asking; the user
                    ' is only prompted when none is stored.
                    If pass = "" Then
                        pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                    End If
                    Err.Clear()
                    DocLoaded = ThePDfLibrary.LoadFromVariant(PDF_bytes, pass)

                    If DocLoaded = 0 Or Err.Number <> 0 Then
                        ' Second and final attempt, always prompted. If this fails too, DocLoaded
                        ' stays 0 and the function returns Nothing.
                        pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                        Err.Clear()
                        DocLoaded = ThePDfLibrary.LoadFromVariant(PDF_bytes, pass)

                        If DocLoaded = 1 And Err.Number = 0 Then
                            If pass <> "" Then
                                ' OpenPass is raised before DocumentIs_Encrypted, so handlers
                                ' already have the password when the encryption event arrives.
                                RaiseEvent OpenPass(pass)
                                RaiseEvent DocumentIs_Encrypted()
                            End If

                        End If

                    Else
                        'document opens with pasword
                        If pass <> "" Then
                            RaiseEvent OpenPass(pass)
                            RaiseEvent DocumentIs_Encrypted()
                        End If
                    End If
                End If
                If DocLoaded = 1 Then
                    ' Only a successful load returns the library object; on every failure path the
                    ' result stays Nothing and DocumentLoaded stays False.
                    SecureLoadPDF = ThePDfLibrary
                    DocumentLoaded = True
                End If

            End If
        End If

        Err.Clear()
        Return SecureLoadPDF

    End Function

#End Region

#Region "CheckPDFBytes"
    Private Function CheckPDFBytes(ByRef PDF_bytes() As Byte) As Boolean
        On Error Resume Next

        Dim TempPushed As Integer = 0
        Dim Tempbytes() As Byte = Nothing
        Dim EOFPos As Integer = 0

        CheckPDFBytes = False

        'make sure its valid
        If PDF_bytes.Length > 10 Then
            If Err.Number = 0 Then
                ' Scans backwards so that the last end marker in the file wins: two consecutive
                ' marker bytes followed by three bytes, each of which may take either of two
                ' values.
                For TempPushed = PDF_bytes.Length - 1 To 0 Step -1
                    Err.Clear()
                    If PDF_bytes(TempPushed) = 37 Then
                        If PDF_bytes(TempPushed - 1) = 37 Then
                            If PDF_bytes(TempPushed + 1) = 101 Or PDF_bytes(TempPushed + 1) = 69 And Err.Number = 0 Then
                                If PDF_bytes(TempPushed + 2) = 111 Or PDF_bytes(TempPushed + 2) = 79 And Err.Number = 0 Then
                                    If PDF_bytes(TempPushed + 3) = 102 Or PDF_bytes(TempPushed + 3) = 70 And Err.Number = 0 Then
                                        If Err.Number = 0 Then
                                            EOFPos = TempPushed
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' Example: in a 1000-byte array with the marker pair ending at index 990, EOFPos
                ' becomes 993, the last of the three trailing bytes.
                If EOFPos > 10 Then
                    EOFPos = EOFPos + 3
                    'check for cr/lf 
                    If PDF_bytes(EOFPos + 1) = 10 Or PDF_bytes(EOFPos + 1) = 13 Then
                        If Err.Number = 0 Then
                            EOFPos = EOFPos + 1
                            If PDF_bytes(EOFPos + 1) = 10 Or PDF_bytes(EOFPos + 1) = 13 Then
                                If Err.Number = 0 Then
                                    EOFPos = EOFPos + 1
                                End If
                            End If
                        End If
                    End If

                    If EOFPos + 1 <> PDF_bytes.Length Then
                        ' ReDim with an upper bound of EOFPos gives EOFPos + 1 elements, for
                        ' example 996, so everything after the marker and its line endings is
                        ' dropped.
                        ReDim Tempbytes(EOFPos)

                        Array.Copy(PDF_bytes, 0, Tempbytes, 0, EOFPos + 1)

                        PDF_bytes = Tempbytes
                    End If
                    ' True means a marker was found past index 10, whether or not trimming was
                    ' needed.
                    CheckPDFBytes = True
                End If


            End If
        End If
        Err.Clear()
        Return CheckPDFBytes

    End Function
#End Region

#End Region


End Class

Public Class PDFObjects
    ''' <summary>
    ''' The Filename argument is not passed on: each read builds a new pdf with an empty path and
    ''' returns that instance's GetCurrentPDFObject result.
    ''' </summary>
    Public Shared ReadOnly Property GetCurrentPDFObject(Optional ByVal Filename As Object = "") As Object
        Get
            On Error Resume Next

            Dim that As pdf
            that = New pdf("")
            Return that.GetCurrentPDFObject("")
        End Get
    End Property
End Class
