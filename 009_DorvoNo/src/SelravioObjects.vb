' Makes sure three COM libraries can be created, and uses the SelravioLic.Licensing object to find
' a writeable application folder, save license keys and read license counts. When a library cannot
' be created directly, the code writes the embedded DLL resource into TempDir, registers it and
' loads it through ComLoader. TempDir is loaded lazily from ComLoader.SelravioTemp and gets a
' trailing backslash before file names are appended to it. Each public member calls the three
' Check functions in a fixed order: secure library, then CAPICOM, then licensing. CheckLicenseDll
' also fills the shared WriteableAppfolder cache. Every member runs under On Error Resume Next, so
' failures yield empty strings, zero or Nothing instead of exceptions.
Imports SelravioCreateCOMObject
Imports System.IO
Imports System.Runtime.InteropServices
Public Class SelravioObjects


    ''' <summary>
    ''' Backing field for TempDir; an empty value means it has not been loaded yet, so the next read
    ''' of TempDir fetches it again.
    ''' </summary>
    Private _Temp_Dir As String = "" 'OutPut Temporary Directory (used install COM objects)
    ''' <summary>
    ''' Cache of the writeable folder, shared by all members; CheckLicenseDll overwrites it, and
    ''' once it is non-empty Writeable_Appfolder returns it without any COM lookup.
    ''' </summary>
    Private WriteableAppfolder As String = "" 'Private write able application folder

    Public Property TempDir() As String
        Get
            ' Errors are swallowed here, so a failing ComLoader.SelravioTemp leaves _Temp_Dir empty
            ' instead of throwing.
            On Error Resume Next 'If error then pass and continue nexet line code
            ' Setting TempDir to Nothing or "" makes the next read load it again from
            ' ComLoader.SelravioTemp.
            If _Temp_Dir Is Nothing Then _Temp_Dir = "" 'Initializes Variable

            If _Temp_Dir = "" Then ' Check Variable _Temp_Dir
                _Temp_Dir = SelravioCreateCOMObject.ComLoader.SelravioTemp 'Load Temp Directory into _Temp_Dir
            End If
            Err.Clear() 'Clear any Err number or descriptions.
            Return _Temp_Dir
        End Get
        Set(ByVal value As String)
            On Error Resume Next 'If error then pass and continue nexet line code
            _Temp_Dir = value
        End Set
    End Property

    Public Sub New()
        On Error Resume Next
        ' Reading TempDir here triggers the lazy load, and the trailing backslash lets later code
        ' append file names directly, e.g. C:\Temp becomes C:\Temp\ and then
        ' C:\Temp\SelravioLic.dll.
        If TempDir <> "" Then
            If Right(TempDir, 1) <> "\" Then TempDir = TempDir & "\"
        End If
        Err.Clear()
    End Sub

    'Loads Licensing COM objects for Selravio PDF Class
    'Returns (String) Writeable path of application, Nothing if could not find Writeable path
    Public ReadOnly Property Writeable_Appfolder() As String
        Get
            On Error Resume Next
            ' These hold the objects returned by the three Check functions so they stay referenced
            ' while the licensing object is in use.
            Dim SelravioSecur As Object = Nothing
            Dim SelravioCapi As Object = Nothing
            Dim SelravioLicensing As Object = Nothing
            Dim LicenseObj As Object = Nothing
            Dim tmpstring As String = ""

            ' The three Check calls run first so the supporting libraries can be created;
            ' CheckLicenseDll may already fill WriteableAppfolder, but tmpstring is still taken
            ' from a fresh CreateObject below.
            If WriteableAppfolder = "" Then
                SelravioSecur = CheckSecureComLib()
                SelravioCapi = CheckCapiCom()
                SelravioLicensing = CheckLicenseDll()

                ' If CreateObject fails, the error is skipped and LicenseObj stays Nothing; the
                ' property read then fails as well, tmpstring stays empty, and control goes to the
                ' resource fallback below.
                LicenseObj = CreateObject("SelravioLic.Licensing")
                tmpstring = LicenseObj.WriteableAppFolder
                Marshal.ReleaseComObject(LicenseObj)
                LicenseObj = Nothing

                ' Fallback: writes the embedded SelravioLic resource only when no file is already
                ' there, then tries ComLoader.COMObject and, if that gives Nothing,
                ' ComLoader.ForcedFileObject.
                If tmpstring = "" Then
                    If File.Exists(TempDir & "SelravioLic.dll") = False Then File.WriteAllBytes(TempDir & "SelravioLic.dll", My.Resources.SelravioLic)
                    If File.Exists(TempDir & "SelravioLic.dll") = True Then
                        'Register SelravioLic.dll
                        ComLoader.DllRegister(TempDir & "SelravioLic.dll")
                        LicenseObj = SelravioCreateCOMObject.ComLoader.COMObject("SelravioLic.Licensing", TempDir & "SelravioLic.dll", "Licensing", True)
                        If LicenseObj Is Nothing Then LicenseObj = ComLoader.ForcedFileObject("SelravioLic.Licensing", TempDir & "SelravioLic.dll", "Licensing")
                        tmpstring = LicenseObj.WriteableAppFolder
                    End If
                End If
            Else
                tmpstring = WriteableAppfolder
            End If

            ' LicenseObj is non-Nothing here only after the fallback path, because the first
            ' object was already released and cleared above; only then are the Check results
            ' released and clearMapHCR called.
            If LicenseObj Is Nothing Then
                'Nothing to release
            Else
                Marshal.ReleaseComObject(LicenseObj)
                Marshal.ReleaseComObject(SelravioLicensing)
                Marshal.ReleaseComObject(SelravioCapi)
                Marshal.ReleaseComObject(SelravioSecur)
                LicenseObj = Nothing
                SelravioLicensing = Nothing
                SelravioCapi = Nothing
                SelravioSecur = Nothing
                ComLoader.clearMapHCR()
            End If

            ' Accepts the value only if it contains both a backslash and a colon, e.g. C:\Data\App
            ' passes while Data\App does not. Assigning to Writeable_Appfolder sets the property's
            ' return value, so a rejected value returns Nothing and leaves the cache empty.
            If tmpstring <> "" And InStr(tmpstring, "\") > 0 And InStr(tmpstring, ":") > 0 Then
                WriteableAppfolder = tmpstring
                Writeable_Appfolder = tmpstring
            End If
            Err.Clear()
        End Get
    End Property

    ''' <summary>
    ''' Returns an AloSymmetric object or Nothing. It first tries the registered ProgID; failing
    ''' that, it writes and registers alosecurcom.dll and tries COMObject and ForcedFileObject with
    ''' the alosecurcomLib ProgID, then COMObject with alosecurcom, then ForcedFileObject with
    ''' alosecurcomLib again, keeping the first non-Nothing result.
    ''' </summary>
    Private Function CheckSecureComLib() As Object
        On Error Resume Next
        Dim NewComObj As Object = Nothing
        ' With no TempDir nothing is tried, not even the plain CreateObject, and the function
        ' returns Nothing.
        If TempDir <> "" Then
            If Right(TempDir, 1) <> "\" Then TempDir = TempDir & "\"

            NewComObj = CreateObject("alosecurcom.AloSymmetric")
            If NewComObj Is Nothing Then
                If File.Exists(TempDir & "alosecurcom.dll") = False Then File.WriteAllBytes(TempDir & "alosecurcom.dll", My.Resources.alosecurcom)
                If File.Exists(TempDir & "alosecurcom.dll") = True Then
                    'Register alosecurcom.dll
                    ComLoader.DllRegister(TempDir & "alosecurcom.dll")

                    NewComObj = SelravioCreateCOMObject.ComLoader.COMObject("alosecurcomLib.AloSymmetric", TempDir & "alosecurcom.dll", "AloSymmetric", True)
                    If NewComObj Is Nothing Then
                        NewComObj = ComLoader.ForcedFileObject("alosecurcomLib.AloSymmetric", TempDir & "alosecurcom.dll", "AloSymmetric")
                        If NewComObj Is Nothing Then
                            NewComObj = SelravioCreateCOMObject.ComLoader.COMObject("alosecurcom.AloSymmetric", TempDir & "alosecurcom.dll", "AloSymmetric", True)
                            If NewComObj Is Nothing Then
                                NewComObj = SelravioCreateCOMObject.ComLoader.ForcedFileObject("alosecurcomLib.AloSymmetric", TempDir & "alosecurcom.dll", "AloSymmetric")
                                If Not NewComObj Is Nothing Then CheckSecureComLib = NewComObj
                            Else
                                CheckSecureComLib = NewComObj
                            End If
                        Else
                            CheckSecureComLib = NewComObj
                        End If
                    Else
                        CheckSecureComLib = NewComObj
                    End If
                End If
            Else
                CheckSecureComLib = NewComObj
            End If
        End If
        ' Whatever branch was taken, the result is set here from NewComObj, so the assignments
        ' inside the branches only repeat it.
        If NewComObj Is Nothing Then
            'Return Nothing  : Do nothing just return Nothing
        Else
            CheckSecureComLib = NewComObj
            NewComObj = Nothing
        End If
        Err.Clear()
    End Function
    ''' <summary>
    ''' Follows the same pattern as CheckSecureComLib for CAPICOM.Utilities. After writing
    ''' CAPICOM.dll from the capicom resource and registering it, it makes one COMObject attempt and
    ''' one ForcedFileObject attempt.
    ''' </summary>
    Private Function CheckCapiCom() As Object

        On Error Resume Next
        Dim NewComObj As Object = Nothing
        If TempDir <> "" Then
            If Right(TempDir, 1) <> "\" Then TempDir = TempDir & "\"

            NewComObj = CreateObject("CAPICOM.Utilities")
            If NewComObj Is Nothing Then
                If File.Exists(TempDir & "CAPICOM.dll") = False Then File.WriteAllBytes(TempDir & "CAPICOM.dll", My.Resources.capicom)
                If File.Exists(TempDir & "CAPICOM.dll") = True Then
                    'Register CAPICOM.dll
                    ComLoader.DllRegister(TempDir & "CAPICOM.dll")
                    NewComObj = SelravioCreateCOMObject.ComLoader.COMObject("CAPICOM.Utilities", TempDir & "CAPICOM.dll", "Utilities", True)
                    If NewComObj Is Nothing Then
                        NewComObj = ComLoader.ForcedFileObject("CAPICOM.Utilities", TempDir & "CAPICOM.dll", "Utilities")
                        If Not NewComObj Is Nothing Then CheckCapiCom = NewComObj
                    Else
                        CheckCapiCom = NewComObj
                    End If
                End If
            Else
                CheckCapiCom = NewComObj
            End If
        End If
        If NewComObj Is Nothing Then
            'Return Nothing  : Do nothing just return Nothing
        Else
            CheckCapiCom = NewComObj
            NewComObj = Nothing
        End If
        Err.Clear()
    End Function
    ''' <summary>
    ''' Follows the same pattern for SelravioLic.Licensing, but each successful route also copies
    ''' the object's WriteableAppFolder into the shared cache, replacing any earlier value. Every
    ''' call ends with ComLoader.clearMapHCR.
    ''' </summary>
    Private Function CheckLicenseDll() As Object
        On Error Resume Next
        Dim NewComObj As Object = Nothing
        If TempDir <> "" Then
            If Right(TempDir, 1) <> "\" Then TempDir = TempDir & "\"

            NewComObj = CreateObject("SelravioLic.Licensing")
            If NewComObj Is Nothing Then
                If File.Exists(TempDir & "SelravioLic.dll") = False Then File.WriteAllBytes(TempDir & "SelravioLic.dll", My.Resources.SelravioLic)
                If File.Exists(TempDir & "SelravioLic.dll") = True Then
                    'Register SelravioLic.dll
                    ComLoader.DllRegister(TempDir & "SelravioLic.dll")
                    NewComObj = SelravioCreateCOMObject.ComLoader.COMObject("SelravioLic.Licensing", TempDir & "SelravioLic.dll", "Licensing", True)
                    If NewComObj Is Nothing Then
                        NewComObj = ComLoader.ForcedFileObject("SelravioLic.Licensing", TempDir & "SelravioLic.dll", "Licensing")
                        If Not NewComObj Is Nothing Then
                            WriteableAppfolder = NewComObj.WriteableAppFolder
                            CheckLicenseDll = NewComObj
                        End If
                    Else
                        WriteableAppfolder = NewComObj.WriteableAppFolder
                        CheckLicenseDll = NewComObj
                    End If
                End If
            Else
                WriteableAppfolder = NewComObj.WriteableAppFolder
                CheckLicenseDll = NewComObj
            End If
        End If
        If NewComObj Is Nothing Then
            'Return Nothing  : Do nothing just return Nothing
        Else
            CheckLicenseDll = NewComObj
            NewComObj = Nothing
        End If
        ComLoader.clearMapHCR()
        Err.Clear()
    End Function
    'Adds registration key to file System
    Public WriteOnly Property LicenseKey() As String
        Set(ByVal value As String)
            On Error Resume Next
            Dim mycount As Integer = 0
            Dim SelravioSecur As Object = Nothing
            Dim SelravioCapi As Object = Nothing
            Dim SelravioLicensing As Object = Nothing
            ' Strips surrounding spaces, line feeds, carriage returns and double quotes, so a
            ' pasted key in quotes with a trailing newline is reduced to the bare key. A key that
            ' is empty after this only reaches clearMapHCR.
            value = Trim(value)
            value = Trim(Replace(value, vbLf, ""))
            value = Trim(Replace(value, vbCr, ""))
            value = Trim(Replace(value, Chr(34), ""))
            If value <> "" Then
                SelravioSecur = CheckSecureComLib()
                SelravioCapi = CheckCapiCom()
                SelravioLicensing = CheckLicenseDll()
                ' If the cached folder exists, the key is saved with LicenseFolder pointed at it,
                ' the count is read there, and LicenseFolder is then reset to empty. Otherwise
                ' save_key runs with the object's current folder setting.
                If WriteableAppfolder = "" Then WriteableAppfolder = SelravioLicensing.WriteableAppFolder

                If Trim(WriteableAppfolder) <> "" Then
                    If Directory.Exists(WriteableAppfolder) = True Then
                        SelravioLicensing.LicenseFolder = WriteableAppfolder
                        SelravioLicensing.save_key(value)
                        mycount = SelravioLicensing.HighestLicenseCount 'Load current Highest license
                        SelravioLicensing.LicenseFolder = ""
                    Else
                        SelravioLicensing.save_key(value)
                        mycount = SelravioLicensing.HighestLicenseCount 'Load current Highest license
                    End If
                Else
                    SelravioLicensing.save_key(value)
                    mycount = SelravioLicensing.HighestLicenseCount 'Load current Highest license
                End If
                ' Only raises the stored count in regi, never lowers it; e.g. a stored 5 and a
                ' read of 3 leaves 5.
                If mycount > regi.SelravioHighestLicenseCount Then regi.SelravioHighestLicenseCount = mycount
                If Not SelravioLicensing Is Nothing Then
                    Marshal.ReleaseComObject(SelravioLicensing)
                    SelravioLicensing = Nothing
                End If
                If Not SelravioCapi Is Nothing Then
                    Marshal.ReleaseComObject(SelravioCapi)
                    SelravioCapi = Nothing
                End If
                If Not SelravioLicensing Is Nothing Then
                    Marshal.ReleaseComObject(SelravioLicensing)
                    SelravioLicensing = Nothing
                End If
            End If
            ComLoader.clearMapHCR()
            Err.Clear()
        End Set
    End Property
    'Returns the Marimum number of licensed allowed
    Public ReadOnly Property HighestLicenseCount() As Integer
        Get
            On Error Resume Next
            Dim SelravioSecur As Object = Nothing
            Dim SelravioCapi As Object = Nothing
            Dim mycounta As Integer = 0
            Dim mycountb As Integer = 0
            Dim mycountc As Integer = 0
            Dim mycountd As Integer = 0
            Dim mycounte As Integer = 0
            Dim SelravioLicensing As Object = Nothing

            ' Reads HighestLicenseCount up to four times. Two reads use no folder (d and b), and
            ' two use LicenseFolder set to the cached folder when it exists (a and c); each folder
            ' read is followed by resetting LicenseFolder to empty.
            SelravioSecur = CheckSecureComLib()
            SelravioCapi = CheckCapiCom()
            SelravioLicensing = CheckLicenseDll()

            'Get Both Count #1&3 no folder load
            mycountd = SelravioLicensing.HighestLicenseCount 'Load current Highest license

            If WriteableAppfolder = "" Then WriteableAppfolder = SelravioLicensing.WriteableAppFolder

            If WriteableAppfolder = "" Then WriteableAppfolder = SelravioLicensing.WriteableAppFolder

            If Directory.Exists(WriteableAppfolder) = True Then
                SelravioLicensing.LicenseFolder = WriteableAppfolder
                mycounta = SelravioLicensing.HighestLicenseCount 'Load current Highest license
                SelravioLicensing.LicenseFolder = ""
            Else
                mycounta = 0
            End If
            mycountb = SelravioLicensing.HighestLicenseCount 'Load current Highest license

            If WriteableAppfolder = "" Then WriteableAppfolder = SelravioLicensing.WriteableAppFolder

            If Directory.Exists(WriteableAppfolder) = True Then
                SelravioLicensing.LicenseFolder = WriteableAppfolder
                mycountc = SelravioLicensing.HighestLicenseCount 'Load current Highest license
                SelravioLicensing.LicenseFolder = ""
            Else
                mycountc = 0
            End If

            ' Keeps the largest of the four reads, e.g. a=5, b=3, c=0, d=3 gives 5. If
            ' SelravioLicensing is Nothing, every read fails silently and the result is 0.
            If mycounta > mycountb Then mycountb = mycounta
            If mycountc > mycountb Then mycountb = mycountc
            If mycountd > mycountb Then mycountb = mycountd

            mycounte = mycountb

            If Not SelravioLicensing Is Nothing Then
                Marshal.ReleaseComObject(SelravioLicensing)
                SelravioLicensing = Nothing
            End If

            If Not SelravioCapi Is Nothing Then
                Marshal.ReleaseComObject(SelravioCapi)
                SelravioCapi = Nothing
            End If
            If Not SelravioLicensing Is Nothing Then
                Marshal.ReleaseComObject(SelravioLicensing)
                SelravioLicensing = Nothing
            End If
            ' The loader state is cleared on every call, whether or not the counts could be read.
            SelravioCreateCOMObject.ComLoader.clearMapHCR()
            Err.Clear()
            Return mycounte
        End Get
    End Property
End Class
