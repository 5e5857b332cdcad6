' Wraps a COM PDF library object and manages the document held in it. Reading PDFLib creates a
' fresh library instance each time. When given a file path, or "mem" to read from MemVariant, it
' tries to open the document with an empty password, then the stored pass, then up to two typed
' passwords. It then records the encryption fingerprint, decrypts, and sets up a temporary file.
' LoadQPLib releases the previous instance held in QP and stores a new one with no document, while
' CloseDocument removes the open document and clears the cached bitmaps, PDFPath and encryption
' state.
Imports System.Net.Mail
Imports SelravioCreateCOMObject.ComLoader
Imports AloPDFLib.AloPDFLib
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

Partial Public Class pdf

#Region ".Save, .Load, FingerPrint, Linearize, Decrypt, SplitFromImposed, ConvertToSpecificFormat"

    ''' <summary>
    ''' Source bytes for the "mem" load path; it must hold more than 10 bytes, otherwise noMemData
    ''' is set and the memory branch is skipped.
    ''' </summary>
    Public MemVariant As Byte()
    ''' <summary>
    ''' The library instance the rest of the class works on; QPLoaded records whether LoadQPLib
    ''' obtained a non-Nothing object for it.
    ''' </summary>
    Private QP As Object
    Private QPLoaded As Boolean
    Private BMP As Bitmap
    Private RenderCache As DrawBMPCache
    Private DrawCache As DrawBMPCache

    Public Event DocumentIs_Encrypted As DocumentIs_EncryptedEventHandler
    Public Event DocumentIs_NotEncrypted As DocumentIs_NotEncryptedEventHandler
    Public Event OpenPass As OpenPassEventHandler

    Private ReadOnly Property PDFLib(Optional ByVal Filename As Object = "") As Object
        Get
            ' Every COM failure is swallowed, so a failed step leaves PDFLib, loaded and TempFile
            ' at whatever the earlier steps set.
            On Error Resume Next
            Dim loaded As Boolean
            Dim noMemData As Boolean = False
            Dim unlocked As Integer = 0
            loaded = False
            Dim tempFolder As String = CStr(SelravioTemp)
            PDFLib = Nothing
            Err.Clear()
            ' Encryption state is reset before any load attempt, so listeners see "not encrypted"
            ' when loading fails or no file is given.
            RaiseEvent DocumentIs_NotEncrypted()
            FingerPrint = ""
            PDFLib = SelravioPDFNewLib.Load_PDFCOM("")
            If PDFLib IsNot Nothing Then
                unlocked = 1
            End If

            If unlocked = 1 Then
                If Filename <> "" Then
                    Err.Clear()
                    ' If MemVariant is Nothing, reading Length raises an error that Resume Next
                    ' skips past; the Err.Number test below catches that case and marks the memory
                    ' data as absent.
                    If MemVariant.Length > 10 Then
                        If Err.Number = 0 Then
                            noMemData = False
                        Else
                            noMemData = True
                        End If
                    Else
                        noMemData = True
                    End If
                    Err.Clear()

                    ' With Filename "mem" but too little data, control falls to the Else branch
                    ' and calls LoadFromFile with the literal name "mem".
                    If Filename = "mem" And Not noMemData Then
                        If PDFLib.LoadFromVariant(MemVariant, "") = 1 Then
                            loaded = True
                            NormalisePDFPages(PDFLib)
                            pass = ""
                        Else
                            ' Second try reuses the pass field left from an earlier open; a
                            ' non-empty password that works is reported through OpenPass.
                            If PDFLib.LoadFromVariant(MemVariant, pass) = 1 Then
                                loaded = True
                                NormalisePDFPages(PDFLib)
                                If pass <> "" Then
                                    RaiseEvent OpenPass(pass)
                                End If
                            Else
                                ' A cancelled InputBox returns an empty string, so this retry then
                                ' repeats the empty-password attempt.
                                pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                                If PDFLib.LoadFromVariant(MemVariant, pass) = 1 Then
                                    loaded = True
                                    NormalisePDFPages(PDFLib)
                                    If pass <> "" Then
                                        RaiseEvent OpenPass(pass)
                                    End If
                                Else
                                    pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                                    If PDFLib.LoadFromVariant(MemVariant, pass) = 1 Then
                                        loaded = True
                                        NormalisePDFPages(PDFLib)
                                        If pass <> "" Then
                                            RaiseEvent OpenPass(pass)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        If PDFLib.LoadFromFile(Filename, "") = 1 Then
                            loaded = True
                            NormalisePDFPages(PDFLib)
                            pass = ""
                        Else
                            If PDFLib.LoadFromFile(Filename, pass) = 1 Then
                                loaded = True
                                NormalisePDFPages(PDFLib)
                                If pass <> "" Then
                                    RaiseEvent OpenPass(pass)
                                End If
                            Else
                                pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                                If PDFLib.LoadFromFile(Filename, pass) = 1 Then
                                    loaded = True
                                    NormalisePDFPages(PDFLib)
                                    If pass <> "" Then
                                        RaiseEvent OpenPass(pass)
                                    End If
                                Else
                                    pass = InputBox(translate.translateit("Please enter your Password"), translate.translateit("Password"))
                                    If PDFLib.LoadFromFile(Filename, pass) = 1 Then
                                        loaded = True
                                        NormalisePDFPages(PDFLib)
                                        If pass <> "" Then
                                            RaiseEvent OpenPass(pass)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' The fingerprint is read before Decrypt is called, and DocumentIs_Encrypted
                    ' is raised only when that fingerprint is non-empty.
                    If PDFLib.EncryptionStatus > 0 Then
                        FingerPrint = CStr(PDFLib.GetEncryptionFingerprint)
                        PDFLib.Decrypt()
                        If FingerPrint <> "" Then
                            RaiseEvent DocumentIs_Encrypted()
                        Else
                            RaiseEvent DocumentIs_NotEncrypted()
                        End If
                    Else
                        RaiseEvent DocumentIs_NotEncrypted()
                    End If
                End If

                ' Unlike loading, this setup runs for every created instance, including the empty
                ' one LoadQPLib requests.
                PDFLib.SetMeasurementUnits(0)
                ' Left drops the last character of regi.TempFolder, which assumes the folder
                ' string ends with a separator; TempFile keeps that separator.
                PDFLib.SetTempPath(Left(regi.TempFolder, Len(regi.TempFolder) - 1))
                TempFile = regi.TempFolder & regi.RandVal & ".tmp"
                ' When the library rejects the temp file (returns 0), the setting and TempFile are
                ' both cleared rather than left pointing at an unused path.
                If PDFLib.SetTempFile(TempFile) = 0 Then
                    PDFLib.SetTempFile("")
                    TempFile = ""
                End If
            End If
            Err.Clear()
        End Get
    End Property

    ''' <summary>
    ''' The old instance is released, and unused COM libraries and managed garbage are freed, before
    ''' a new instance is created. The empty filename means the new instance opens no document.
    ''' </summary>
    Private Sub LoadQPLib()
        On Error Resume Next
        QPLoaded = False
        Marshal.ReleaseComObject(Me.QP)
        Me.QP = Nothing
        CoFreeUnusedLibraries()
        System.GC.Collect()
        Err.Clear()

        Me.QP = Me.PDFLib("")
        If Me.QP Is Nothing Then QPLoaded = False Else QPLoaded = True
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Removes only the library's selected document. The bitmap fields of both caches are cleared,
    ''' but the cache objects themselves are kept.
    ''' </summary>
    Public Sub CloseDocument()
        On Error Resume Next
        Me.QP.RemoveDocument(Me.QP.SelectedDocument)
        BMP = Nothing
        Me.RenderCache.bmp = Nothing
        Me.DrawCache.bmp = Nothing
        PDFPath = ""
        RaiseEvent DocumentIs_NotEncrypted()
        FingerPrint = ""
        Err.Clear()
    End Sub

#End Region

End Class
