' Shared helper routines for the program, kept in one module. Registry reads and writes take one
' backslash path such as "HKCU\SOFTWARE\x\name": regwrite and RegRead split off the value name,
' and RegHive picks the hive and opens the key, creating it if it is missing. The results of the
' language, common-folder, app-path, install-path and licence-count lookups are cached in module
' fields after the first call. Most of these results are also written back to the registry, so
' later runs find them there. Licence loading (Load_LicDLL) falls back through COM creation,
' registration and a loader. The module also sets up the PDF file association on a background
' thread and holds small helpers for speech, downloads, file names and regex tests.
Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32

Module regi
    ''' <summary>
    ''' Hive handle constants for use by other code; the functions in this module take hive names as
    ''' text, such as "HKLM" or "HKEY_LOCAL_MACHINE", instead.
    ''' </summary>
    Public Const HKCR = &H80000000
    Public Const HKEY_CLASSES_ROOT = HKCR

    Public Const HKCU = &H80000001
    Public Const HKEY_CURRENT_USER = HKCU

    Public Const HKLM = &H80000002
    Public Const HKEY_LOCAL_MACHINE = HKLM

    Public Const HKU = &H80000003
    Public Const HKEY_USERS = HKU

    Public Const HKCC = &H80000005
    Public Const HKEY_PERFORMANCE_DATA = &H80000004

    Private Declare Function GetUserDefaultLangID Lib "kernel32" () As Integer
    ''' <summary>
    ''' Late-bound licensing object. Load_LicDLL creates it on demand, and LicensedHighestCount sets
    ''' it back to Nothing when its info check fails or raises.
    ''' </summary>
    Private LicDLL As Object
    ''' <summary>
    ''' Set to True the first time set_displayname writes its value, so every later call in this
    ''' process does nothing.
    ''' </summary>
    Private displaynameset As Boolean = False
    ''' <summary>
    ''' Holds the temp folder once it is known to end in a backslash; empty means the folder has not
    ''' been cached yet.
    ''' </summary>
    Private TempFolderBackup As String
    ''' <summary>
    ''' Holds "true" while Speak is running, so that an overlapping Speak call returns at once.
    ''' </summary>
    Public Text2Speaklock As String = ""
    ''' <summary>
    ''' Highest licence count found so far; any positive value is reused by LicensedHighestCount
    ''' without loading the licence component again.
    ''' </summary>
    Public SelravioHighestLicenseCount As Integer = 0


    ''' <summary>
    ''' Returns the system temp path, always with a trailing backslash unless it is empty. An empty
    ''' path is returned as it is and is not cached, so the next read asks the system again.
    ''' </summary>
    Public ReadOnly Property TempFolder As String
        Get
            If TempFolderBackup <> "" Then
                Return TempFolderBackup
            End If


            Dim retval As String = Path.GetTempPath
            If retval <> "" AndAlso Microsoft.VisualBasic.Right(retval, 1) <> "\" Then retval = retval & "\"
            If Microsoft.VisualBasic.Right(retval, 1) = "\" Then TempFolderBackup = retval
            Return retval

        End Get

    End Property

    ''' <summary>
    ''' GetTempFileName creates a new empty file with a unique name and returns its full path. Each
    ''' read of this property creates another file.
    ''' </summary>
    Public ReadOnly Property TempFile As String
        Get
            Dim retval As String = Path.GetTempFileName
            If retval <> "" AndAlso Microsoft.VisualBasic.Right(retval, 1) = "\" Then
                retval = Left(retval, Len(retval) - 1)
            End If


            Return retval

        End Get

    End Property

    ''' <summary>
    ''' Guid.ToString gives 32 hex digits in hyphen-separated groups of 8-4-4-4-12. Removing the
    ''' hyphens leaves a 32-character hex string; that form holds no spaces or underscores to
    ''' remove.
    ''' </summary>
    Public ReadOnly Property RandVal As String
        Get
            Dim strVal As String = Guid.NewGuid.ToString

            If strVal <> "" Then

                strVal = Replace(strVal, " ", "")
                strVal = Replace(strVal, "-", "")
                strVal = Replace(strVal, "_", "")

            End If
            Return strVal

        End Get
    End Property

    ''' <summary>
    ''' Forwards to the Long overload of regwrite; errors are cleared here as well.
    ''' </summary>
    Public Function regwrite_dw(ByVal Pfad As String, ByVal value As Long) As Boolean
        On Error Resume Next
        regwrite_dw = regwrite(Pfad:=Pfad, value:=value)
        Err.Clear()
    End Function

    ''' <summary>
    ''' Splits the last path segment off as the value name. For example,
    ''' "HKCU\SOFTWARE\Selravio\pdf\language" gives the value name "language" and the key path
    ''' "HKCU\SOFTWARE\Selravio\pdf". The value is then stored as a DWORD.
    ''' </summary>
    Public Function regwrite(ByVal Pfad As String, ByVal value As Long) As Boolean
        On Error Resume Next
        Dim key As RegistryKey
        Dim ValueName As String = ""
        key = Nothing

        ' A path ending in a backslash keeps ValueName empty, so SetValue writes the key's unnamed
        ' default value; callers use this to set default values such as "HKCR\.pdf\".
        If Microsoft.VisualBasic.Right(Pfad, 1) <> "\" Then
            ValueName = Split(Pfad, "\")(UBound(Split(Pfad, "\")))
            If ValueName <> "" Then
                Pfad = Left(Pfad, Len(Pfad) - Len(ValueName) - 1)
            End If
        End If

        ' RegHive gets the hive from the path's first segment. It opens the key for writing and
        ' creates it if it is missing.
        key = RegHive(Pfad, , True)

        If key Is Nothing Then
        Else
            Call key.SetValue(ValueName, value, RegistryValueKind.DWord)

            ' Under Resume Next this line is reached even when SetValue raised, so True only means
            ' that a key was opened.
            regwrite = True
            key.Close()
        End If
        Err.Clear()

    End Function

    ''' <summary>
    ''' Forwards to the String overload of regwrite, which stores the value as REG_SZ.
    ''' </summary>
    Public Function regwrite_sz(ByVal Pfad As String, ByVal value As String) As Boolean
        On Error Resume Next
        regwrite_sz = regwrite(Pfad:=Pfad, value:=value)
        Err.Clear()
    End Function

    ''' <summary>
    ''' Same path splitting and key handling as the Long overload; only the stored value kind
    ''' differs (String instead of DWord).
    ''' </summary>
    Public Function regwrite(ByVal Pfad As String, ByVal value As String) As Boolean
        On Error Resume Next
        Dim key As RegistryKey
        Dim ValueName As String = ""
        key = Nothing

        If Microsoft.VisualBasic.Right(Pfad, 1) <> "\" Then
            ValueName = Split(Pfad, "\")(UBound(Split(Pfad, "\")))
            If ValueName <> "" Then
                Pfad = Left(Pfad, Len(Pfad) - Len(ValueName) - 1)
            End If
        End If

        key = RegHive(Pfad, , True)

        If key Is Nothing Then
        Else
            Call key.SetValue(ValueName, value, RegistryValueKind.String)

            regwrite = True
            key.Close()
        End If
        Err.Clear()

    End Function

    ''' <summary>
    ''' Splits SubKey at its last backslash. For example, CreateKey("HKLM", "SOFTWARE\Selravio\pdf")
    ''' opens or creates "SOFTWARE\Selravio" in HKLM, then creates "pdf" under it. An existing key
    ''' counts as success.
    ''' </summary>
    Public Function CreateKey(ByVal Hive As String, ByVal SubKey As String) As Boolean
        ' Purpose   : Create a Sub Key
        ' Usage     : CreateKey(cKey, cPath & "\" & sKey)
        '           : CreateKey HKLM, "Software\" & MyAppName & "\" & sKey)
        '           : where sKey is set as "Settings" etc.
        ' Returns   : True - Successful, False failed

        On Error Resume Next
        Dim new_key As RegistryKey
        Dim sNewKey As String
        Dim hiveKey As RegistryKey = Nothing

        sNewKey = Split(SubKey, "\")(UBound(Split(SubKey, "\")))

        SubKey = Left(SubKey, Len(SubKey) - Len(sNewKey) - 1)

        ' Hive is passed separately here, so RegHive does not look for a hive prefix inside
        ' SubKey.
        hiveKey = RegHive(SubKey, Hive, True)

        If hiveKey Is Nothing Then

            CreateKey = False
        Else
            new_key = hiveKey.CreateSubKey(sNewKey)

            If new_key Is Nothing Then
                CreateKey = False
            Else
                CreateKey = True
                new_key.Close()
            End If
            hiveKey.Close()
        End If
        Err.Clear()

    End Function

    ''' <summary>
    ''' The hive can come from HiveName or, when HiveName is empty, from the first segment of Pfad.
    ''' When the key does not open, it is created from the hive root with CreateSubKey, so even
    ''' read-only callers such as RegRead create missing keys.
    ''' </summary>
    Private ReadOnly Property RegHive(ByVal Pfad As String, ByVal Optional HiveName As String = "", ByVal Optional Write_able As Boolean = True) As RegistryKey
        Get
            ' Purpose   : Returns a valid registry key based on the key type and path of key. You can open
            '             and use the key for registry operations. In case the key you specify does not exist
            '             it creates a new key
            ' Usage     : rkTemp = RegHive("Software\Microsoft\Windows\CurrentVersion", "HKEY_LOCAL_MACHINE", True)
            '           : rkTemp = RegHive("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion", "", True)
            ' Returns   : Nothing in case of error and RegistryKey object in case of success.

            On Error Resume Next
            Dim retval As Microsoft.Win32.RegistryKey = Nothing
            Dim rootKey As Microsoft.Win32.RegistryKey = Nothing

            ' The hive name is compared lowercased and trimmed, so "HKLM", "hklm" and "
            ' HKEY_LOCAL_MACHINE " all select the same hive.
            HiveName = Trim(LCase(HiveName))

            If HiveName = "" Then
                ' For "HKCU\SOFTWARE\x", the hive name becomes "hkcu" and Pfad becomes
                ' "SOFTWARE\x"; one character more than the hive name is cut off to remove the
                ' separator.
                HiveName = LCase(Split(Pfad, "\")(0))
                Pfad = Right(Pfad, Len(Pfad) - Len(HiveName) - 1)
            End If

            ' A single leading backslash and a single trailing backslash are stripped, so
            ' "\SOFTWARE\x\" and "SOFTWARE\x" open the same key.
            Pfad = Trim(Pfad)
            If Left(Pfad, 1) = "\" Then
                Pfad = Right(Pfad, Len(Pfad) - 1)
            End If

            If Right(Pfad, 1) = "\" Then
                Pfad = Left(Pfad, Len(Pfad) - 1)
            End If

            Select Case HiveName
                Case LCase("HKCR"), LCase("HKEY_CLASSES_ROOT")
                    ' When OpenSubKey returns Nothing, the key is created from the root. A key
                    ' created this way is returned with read-write access, even when Write_able is
                    ' False.
                    retval = Registry.ClassesRoot.OpenSubKey(Pfad, Write_able)
                    If retval Is Nothing Then
                        rootKey = Registry.ClassesRoot.OpenSubKey("", Write_able)
                        retval = rootKey.CreateSubKey(Pfad, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        rootKey.Close()
                    End If

                Case LCase("HKCU"), LCase("HKEY_CURRENT_USER")
                    retval = Registry.CurrentUser.OpenSubKey(Pfad, Write_able)
                    If retval Is Nothing Then
                        rootKey = Registry.CurrentUser.OpenSubKey("", Write_able)
                        retval = rootKey.CreateSubKey(Pfad, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        rootKey.Close()
                    End If

                Case LCase("HKLM"), LCase("HKEY_LOCAL_MACHINE")
                    retval = Registry.LocalMachine.OpenSubKey(Pfad, Write_able)

                    If retval Is Nothing Then
                        rootKey = Registry.LocalMachine.OpenSubKey("", Write_able)
                        retval = rootKey.CreateSubKey(Pfad, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        rootKey.Close()
                    End If

                Case LCase("HKU"), LCase("HKEY_USERS")
                    retval = Registry.Users.OpenSubKey(Pfad, Write_able)
                    If retval Is Nothing Then
                        rootKey = Registry.Users.OpenSubKey("", Write_able)
                        retval = rootKey.CreateSubKey(Pfad, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        rootKey.Close()
                    End If

                Case LCase("HKCCNT_CONFIG")
                    retval = Registry.CurrentConfig.OpenSubKey(Pfad, Write_able)

                    If retval Is Nothing Then
                        rootKey = Registry.CurrentConfig.OpenSubKey("", Write_able)
                        retval = rootKey.CreateSubKey(Pfad, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        rootKey.Close()
                    End If

                Case LCase("HKEY_PERFORMANCE_DATA")
                    retval = Registry.PerformanceData.OpenSubKey(Pfad, Write_able)
                    If retval Is Nothing Then
                        rootKey = Registry.PerformanceData.OpenSubKey("", Write_able)
                        retval = rootKey.CreateSubKey(Pfad, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        rootKey.Close()
                    End If
                ' Any hive name not listed above, including an empty one, falls back to
                ' HKEY_LOCAL_MACHINE.
                Case Else
                    retval = Registry.LocalMachine.OpenSubKey(Pfad, Write_able)

                    If retval Is Nothing Then
                        rootKey = Registry.LocalMachine.OpenSubKey("", Write_able)
                        retval = rootKey.CreateSubKey(Pfad, RegistryKeyPermissionCheck.ReadWriteSubTree)
                        rootKey.Close()
                    End If
            End Select

            Return retval

            Err.Clear()
        End Get
    End Property


    ''' <summary>
    ''' Cached results are stored as text; an empty string means the value has not been computed yet
    ''' in this process.
    ''' </summary>
    Private get_language_cache As String = ""
    Private get_languageID_cache As String = ""
    ''' <summary>
    ''' Returns a numeric language code. It is read from the registry (HKCU first, then HKLM);
    ''' failing that, it comes from the user's language ID or the install folder name. The result is
    ''' stored in both hives and cached, so only the first call in a process does this work.
    ''' </summary>
    Public Function get_language() As Long
        On Error Resume Next
        Dim sLocale As String
        Dim sRetval As String

        If get_language_cache = "" Then
            Err.Clear()

            ' A read that raises leaves sRetval empty, which passes the lookup on to the next
            ' source.
            sRetval = Hex(CLng(RegRead("HKCU\SOFTWARE\Selravio\pdf\language")))
            If Err.Number <> 0 Then
                sRetval = ""
            End If

            If sRetval = "" Then
                Err.Clear()

                sRetval = Hex(CLng(RegRead("HKLM\SOFTWARE\Selravio\pdf\language")))
                If Err.Number <> 0 Then
                    sRetval = ""
                End If
            End If
            Err.Clear()

            If sRetval = "" Then
                ' Hex writes no leading zeros, so an ID of &H407 gives "407"; that is why the
                ' three-digit forms are tested. Each test compares against a different string, so
                ' at most one of them sets sRetval.
                sLocale = Hex(get_languageID())


                If LCase(sLocale) = "0c07" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "c07" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "0407" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "407" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "1407" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "1007" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "0807" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "807" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "082e" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "82e" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "042e" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "42e" Then
                    sRetval = "0"
                End If

                If LCase(sLocale) = "0410" Then
                    sRetval = "410"
                End If

                If LCase(sLocale) = "410" Then
                    sRetval = "410"
                End If

                If LCase(sLocale) = "0810" Then
                    sRetval = "410"
                End If

                If LCase(sLocale) = "810" Then
                    sRetval = "410"
                End If

                If LCase(sLocale) = "3" Then
                    sRetval = "410"
                End If

                If LCase(sLocale) = "0416" Then
                    sRetval = "2"
                End If

                If LCase(sLocale) = "416" Then
                    sRetval = "2"
                End If

                If LCase(sLocale) = "0816" Then
                    sRetval = "2"
                End If

                If LCase(sLocale) = "816" Then
                    sRetval = "2"
                End If

                If LCase(sLocale) = "0409" Then
                    sRetval = "1"
                End If

                If LCase(sLocale) = "409" Then
                    sRetval = "1"
                End If

                If LCase(sLocale) = "0809" Then
                    sRetval = "1"
                End If

                If LCase(sLocale) = "809" Then
                    sRetval = "1"
                End If

                If LCase(sLocale) = "0c09" Then
                    sRetval = "1"
                End If
                If LCase(sLocale) = "2809" Then
                    sRetval = "1"
                End If


                If LCase(sLocale) = "1009" Then
                    sRetval = "1"
                End If
                If LCase(sLocale) = "2409" Then
                    sRetval = "1"
                End If


                If LCase(sLocale) = "3c09" Then
                    sRetval = "1"
                End If
                If LCase(sLocale) = "4009" Then
                    sRetval = "1"
                End If


                If LCase(sLocale) = "3809" Then
                    sRetval = "1"
                End If
                If LCase(sLocale) = "1809" Then
                    sRetval = "1"
                End If


                If LCase(sLocale) = "2009" Then
                    sRetval = "1"
                End If
                If LCase(sLocale) = "4409" Then
                    sRetval = "1"
                End If


                If LCase(sLocale) = "1409" Then
                    sRetval = "1"
                End If
                If LCase(sLocale) = "3409" Then
                    sRetval = "1"
                End If


                If LCase(sLocale) = "4809" Then
                    sRetval = "1"
                End If
                If LCase(sLocale) = "1c09" Then
                    sRetval = "1"
                End If

                If LCase(sLocale) = "2c09" Then
                    sRetval = "1"
                End If
                If LCase(sLocale) = "3009" Then
                    sRetval = "1"
                End If


                If LCase(sLocale) = "c09" Then
                    sRetval = "1"
                End If


                If LCase(sLocale) = "813" Then
                    sRetval = "413"
                End If

                If LCase(sLocale) = "0813" Then
                    sRetval = "413"
                End If

                ' When the language ID matched none of the tests, the localized name of the
                ' program folder in the app's path picks the code. Any other path gives "1".
                If sRetval = "" Then
                    If InStr(LCase(GetAppPath), "\programme\") > 0 Then
                        sRetval = "0"

                    ElseIf InStr(LCase(GetAppPath), "\program files\") > 0 Then
                        sRetval = "1"
                    ElseIf InStr(LCase(GetAppPath), "\programmi\") > 0 Then
                        sRetval = "410"
                    Else
                        sRetval = "1"
                    End If

                End If

                ' Creates the keys first, then writes the chosen code to both hives, so later runs
                ' find it in the registry and skip the ID mapping.
                Call CreateKey("HKLM", "SOFTWARE\Selravio\pdf")
                Call CreateKey("HKCU", "SOFTWARE\Selravio\pdf")

                Call regwrite_dw("HKCU\SOFTWARE\Selravio\pdf\language", Val("&H" & sRetval))
                Call regwrite_dw("HKLM\SOFTWARE\Selravio\pdf\language", Val("&H" & sRetval))

            End If
            Err.Clear()

            ' The code string is read as hex. For example, "410" becomes &H410 = 1040, "413"
            ' becomes 1043, and "0", "1" and "2" stay 0, 1 and 2.
            get_language = CLng(Val("&H" & sRetval))
            get_language_cache = sRetval
        Else
            get_language = CLng(Val("&H" & get_language_cache))
        End If
        Err.Clear()

    End Function

    ''' <summary>
    ''' Calls GetUserDefaultLangID once and keeps the result as decimal text; later calls convert
    ''' the cached text back to a number.
    ''' </summary>
    Public Function get_languageID() As Long
        ' Retrieve the user default language identifier
        On Error Resume Next
        Dim strTemp As Long
        If get_languageID_cache = "" Then
            strTemp = GetUserDefaultLangID()
            get_languageID = strTemp
            get_languageID_cache = strTemp
        Else
            get_languageID = CLng(get_languageID_cache)
        End If
        Err.Clear()

    End Function


    ''' <summary>
    ''' Cached common folder path, always ending in a backslash; empty means not yet resolved.
    ''' </summary>
    Private comdircache As String = ""

    ''' <summary>
    ''' Returns the common folder with a trailing backslash. The stored HKLM value is used if
    ''' present; otherwise the path is built from the CommonProgramFiles environment variable plus a
    ''' fixed subfolder, and that result is written back to HKLM.
    ''' </summary>
    Public Function get_commondir() As String
        On Error Resume Next
        Dim commondir As String = ""
        Dim retval As String = ""
        If comdircache = "" Then
            commondir = ""
            commondir = RegRead("HKLM\Software\selravio\pdf\commondir")

            If commondir <> "" Then
                If Microsoft.VisualBasic.Right(commondir, 1) <> "\" Then
                    commondir = commondir & "\"
                End If

                ' A stored path containing one fixed vendor folder name has that name replaced,
                ' and the corrected path is written back so the replacement is done only once.
                If InStr(commondir, "DORLERIO S.A.") > 0 Then
                    commondir = Replace(commondir, "DORLERIO S.A.", "selravio")
                    Call regwrite_sz("HKLM\Software\selravio\pdf\commondir", commondir)
                End If

                retval = commondir

                comdircache = commondir
            Else
                ' Branch for when there is no stored path. It fills the cache but leaves retval
                ' empty, so on this first call the block below builds the same path again and
                ' returns it.
                commondir = Environment.GetEnvironmentVariable("CommonProgramFiles")

                If Microsoft.VisualBasic.Right(commondir, 1) <> "\" Then
                    commondir = commondir & "\"
                End If

                commondir = commondir & "Selravio\"
                Call regwrite_sz("HKLM\Software\selravio\pdf\commondir", commondir)

                comdircache = commondir
            End If
        Else
            retval = comdircache
        End If

        ' Also reached when a cache hit is somehow empty. If the environment variable is unset,
        ' the function returns an empty string.
        If retval = "" Then
            commondir = Environ("COMMONPROGRAMFILES")
            If commondir <> "" Then
                If Microsoft.VisualBasic.Right(commondir, 1) <> "\" Then
                    commondir = commondir & "\"
                End If


                commondir = commondir & "Selravio\"
                Call regwrite_sz("HKLM\Software\selravio\pdf\commondir", commondir)
                retval = commondir
            End If

        End If
        get_commondir = retval
        Err.Clear()

    End Function

    ''' <summary>
    ''' Cached folder of the running assembly, with a trailing backslash.
    ''' </summary>
    Private GetAppPathCache As String = ""

    ''' <summary>
    ''' For a location such as "D:\Tools\viewer.exe", this strips the last segment "viewer.exe" and
    ''' returns "D:\Tools\". Only the first call reads the assembly location.
    ''' </summary>
    Public Function GetAppPath() As String
        On Error Resume Next
        Dim Roman As String
        Dim retval As String = ""
        If GetAppPathCache <> "" Then
            GetAppPath = GetAppPathCache
        Else
            Roman = System.Reflection.Assembly.GetExecutingAssembly.Location
            If Microsoft.VisualBasic.Right(Roman, 1) <> "\" Then
                retval = Split(Roman, "\")(UBound(Split(Roman, "\")))
                Roman = Left(Roman, Len(Roman) - Len(retval))
            End If

            If Microsoft.VisualBasic.Right(Roman, 1) <> "\" Then
                Roman = Roman & "\"
            End If
            GetAppPathCache = Roman
            GetAppPath = Roman
        End If
        Err.Clear()
    End Function

    ''' <summary>
    ''' Takes the same single-path form as regwrite; a trailing backslash reads the key's default
    ''' value. Returns Nothing when the path is empty or the key cannot be opened.
    ''' </summary>
    Public Function RegRead(ByVal Pfad As String) As String
        Dim Wert As String
        On Error Resume Next
        Dim r As RegistryKey
        Dim ValueName As String = ""
        r = Nothing

        If Pfad <> "" Then
            If Microsoft.VisualBasic.Right(Pfad, 1) <> "\" Then
                ValueName = Split(Pfad, "\")(UBound(Split(Pfad, "\")))
                If ValueName <> "" Then
                    Pfad = Left(Pfad, Len(Pfad) - Len(ValueName) - 1)
                End If
            End If

            ' The key is requested read-only, but RegHive creates it when it is missing.
            r = RegHive(Pfad, , False)

            If r Is Nothing Then
            Else
                ' GetValue returns an Object that is stored as a String, so a DWORD comes back as
                ' decimal text. For example, 1040 becomes "1040", which get_language then passes
                ' to CLng.
                Wert = r.GetValue(ValueName)
                r.Close()
            End If
        End If
        Err.Clear()
        Return Wert
    End Function

    ''' <summary>
    ''' Makes three attempts in order: create by ProgID; if DoRegister is set and the file
    ''' exists, register the DLL and retry; then, if the file exists, ask
    ''' ComLoader.COMObject for the class. Returns Nothing when all of them fail.
    ''' </summary>
    Function Create_COMObject(ByVal ObjectFullName As String, Optional ByVal DoRegister As Boolean = False, Optional ByVal Fullpath As String = "", Optional ByVal ClassName As String = "") As Object
        On Error Resume Next
        Dim hasCreated As Boolean = False
        Dim retval As Object = Nothing
        ' The first attempt uses the registered ProgID only; the empty server name means the local
        ' machine.
        retval = CreateObject(ObjectFullName, "")

        If Err.Number = 0 Then
            If retval Is Nothing Then
            Else
                hasCreated = True
            End If
        End If

        If hasCreated = False Then
            ' Registration is tried only when the caller asks for it and gives an existing file
            ' path.
            If (DoRegister And (Fullpath <> "")) Then
                If System.IO.File.Exists(Fullpath) Then
                    Call SelravioCreateCOMObject.ComLoader.DllRegister(Fullpath)
                    Err.Clear()
                    retval = CreateObject(ObjectFullName, "")
                    If Err.Number = 0 Then
                        If retval Is Nothing Then
                        Else
                            hasCreated = True
                        End If
                    End If

                End If
            End If
        End If

        If hasCreated = False Then
            If System.IO.File.Exists(Fullpath) Then
                If ClassName = "" Then
                    If InStr(ObjectFullName, ".") > 0 Then
                        ' When no class name is given, the text after the last dot of the ProgID
                        ' is used; for example, "SelravioLic.Licensing" gives "Licensing".
                        ClassName = Split(ObjectFullName, ".")(UBound(Split(ObjectFullName, ".")))
                    End If
                End If
                ' This loader attempt runs whenever the file exists, whether or not DoRegister was
                ' set.
                retval = SelravioCreateCOMObject.ComLoader.COMObject(ObjectFullName, Fullpath, ClassName, True)
                Err.Clear()
                If Err.Number = 0 Then
                    If retval Is Nothing Then
                    Else
                        hasCreated = True
                    End If
                End If
            End If
        End If

        If hasCreated Then
            Create_COMObject = retval
        Else
            Create_COMObject = Nothing
        End If

        Err.Clear()
    End Function


    ''' <summary>
    ''' Registers a DLL through ComLoader.DllRegister. It returns False without doing anything when
    ''' blnRegister is False or the file does not exist.
    ''' </summary>
    Public Function regsvr32(ByVal strFilePath As String, Optional ByVal blnRegister As Boolean = True) As Boolean
        On Error Resume Next
        regsvr32 = False
        If blnRegister Then
            If System.IO.File.Exists(strFilePath) Then
                regsvr32 = SelravioCreateCOMObject.ComLoader.DllRegister(strFilePath)
            End If
        End If
        Err.Clear()
    End Function

    ''' <summary>
    ''' Tries up to three times to get a licensing object whose info is greater than zero: reuse the
    ''' current one, create it (with registration allowed), and, after an explicit regsvr32 of the
    ''' DLL in the common folder, create it again. Returns True as soon as one attempt works.
    ''' </summary>
    Private Function Load_LicDLL() As Boolean
        On Error Resume Next
        Dim arch As String
        Dim retval As Boolean = False

        Call Err.Clear()
        ' When LicDLL is Nothing, reading info raises, and Resume Next continues inside the Then
        ' block; the Err.Number check keeps that case from counting as success.
        If (LicDLL.info > 0) Then
            If Err.Number = 0 Then
                retval = True
            Else
                retval = False
            End If
        End If


        If retval = False Then
            Err.Clear()
            ' The working directory is moved to the install folder before creating the object.
            Call Set_CurrentDirectory()

            LicDLL = Create_COMObject("SelravioLic.Licensing", True, get_commondir() & "SelravioLic.dll", "Licensing")

            If (LicDLL.info > 0) Then
                If Err.Number = 0 Then
                    retval = True
                End If
            End If
        End If


        ' Explicitly registers SelravioLic.dll from the common folder, but only if the file exists
        ' there.
        If retval = False Then
            Err.Clear()
            arch = get_commondir()
            If arch <> "" Then
                If Microsoft.VisualBasic.Right(arch, 1) <> "\" Then
                    arch = arch & "\"
                End If

                Err.Clear()
                If System.IO.File.Exists(arch & "SelravioLic.dll") Then
                    If Err.Number = 0 Then
                        Call regsvr32(arch & "SelravioLic.dll")
                    End If

                End If
                Err.Clear()
            End If


        End If

        If retval = False Then
            Err.Clear()
            Call Set_CurrentDirectory()

            LicDLL = Create_COMObject("SelravioLic.Licensing", True, get_commondir() & "SelravioLic.dll", "Licensing")

            If (LicDLL.info > 0) Then
                If Err.Number = 0 Then
                    retval = True
                End If
            End If
        End If


        Call Err.Clear()
        Load_LicDLL = retval
    End Function

    ''' <summary>
    ''' The count is kept in SelravioHighestLicenseCount once it is positive. This returns -1
    ''' while another call holds the lock and nothing is cached, and 0 when the licence
    ''' component cannot be loaded or read.
    ''' </summary>
    Public ReadOnly Property LicensedHighestCount As Integer
        Get
            On Error Resume Next
            Dim retval As Integer = -1
            ' The lowercased file name of the running assembly decides whether the fixed count
            ' below applies.
            Dim afilename As String = LCase(ExtractFilename())
            'gerade im load if nur ein thread gleichzeitig!!!!!!!!!!

            If (SelravioHighestLicenseCount > 0) Then
                LicensedHighestCount = SelravioHighestLicenseCount
            End If

            If SelravioHighestLicenseCount > 0 Then
                retval = SelravioHighestLicenseCount
            End If
            ' The lock is a plain string flag. While it is held and nothing is cached, retval
            ' stays -1.
            If (LicensedHighestCountLock <> "true") And (SelravioHighestLicenseCount < 1) Then
                LicensedHighestCountLock = "true"

                ' The listed editor executable names always get a count of 1000 without loading
                ' the licence component.
                If (afilename = "pdfedit.exe") Or (afilename = "pdfedit") Or (afilename = "aloahapdfedit") Or (afilename = "aloahapdfedit.exe") Then
                    retval = 1000
                    SelravioHighestLicenseCount = 1000
                Else
                    Call Err.Clear()

                    ' A loaded object whose info is below 1, or whose info read raised, is dropped
                    ' so that Load_LicDLL creates a new one.
                    If LicDLL.info < 1 Then
                        LicDLL = Nothing
                    ElseIf Err.Number <> 0 Then
                        LicDLL = Nothing
                        Err.Clear()
                    End If
                    Err.Clear()

                    If Load_LicDLL() = True Then
                        LicDLL.AnaCalled = False
                        Err.Clear()
                        ' Any error while reading HighestLicenseCount gives a count of 0 rather
                        ' than a partial value.
                        retval = CInt(LicDLL.HighestLicenseCount)

                        If Err.Number <> 0 Then
                            retval = 0
                            Call Err.Clear()
                        End If

                    Else
                        retval = 0
                    End If

                    If Err.Number <> 0 Then
                        retval = 0
                    End If
                    Call Err.Clear()

                    ' Cache_Key can only raise the count. For example, Cache_Key "5" with a
                    ' component count of 2 gives 5, while Cache_Key "0" or an empty one is
                    ' ignored.
                    If Cache_Key <> "" Then
                        If CInt(Cache_Key) > 0 Then
                            If CInt(Cache_Key) > retval Then
                                If Err.Number = 0 Then
                                    retval = CInt(Cache_Key)
                                End If
                            End If
                        End If
                    End If
                End If

                Err.Clear()
                LicensedHighestCountLock = ""
            End If

            ' Only a positive result is cached, so after a 0 or -1 the next read tries the
            ' component again.
            LicensedHighestCount = retval
            If retval > 0 Then
                SelravioHighestLicenseCount = retval
            End If

            Err.Clear()
        End Get
    End Property
    ''' <summary>
    ''' Numeric text compared with the component's licence count; empty means there is no extra
    ''' value.
    ''' </summary>
    Private Cache_Key As String = ""

    Private LicensedHighestCountLock As String = ""


    ''' <summary>
    ''' Holds "true" once the association routine has started in this process, so it runs at most
    ''' once.
    ''' </summary>
    Private PDFASSODone As String = ""

    ''' <summary>
    ''' Runs make_pdf_asso_old on a background thread at below-normal priority. The caller returns
    ''' immediately, and the thread does not keep the process alive.
    ''' </summary>
    Public Sub make_pdf_asso()
        On Error Resume Next
        Dim makethread As Thread

        makethread = New Thread(AddressOf make_pdf_asso_old)
        makethread.IsBackground = True
        makethread.Priority = ThreadPriority.BelowNormal
        makethread.Start()


        Err.Clear()
    End Sub

    ''' <summary>
    ''' Registers the running executable, or a launcher path stored for it, as a handler for PDF
    ''' files. It writes App Paths, the display name, HKCR shell verbs under both the file name and
    ''' Applications\file name, and finally the .pdf mapping.
    ''' </summary>
    Private Sub make_pdf_asso_old()
        'https://msdn.microsoft.com/en-us/library/aa767916(v=vs.85).aspx
        On Error Resume Next
        Dim currentapplication As String
        Dim currentapplicationfile As String
        Dim currentapplicationpath As String = ""
        Dim currentapplicationpathEXE As String
        Dim Launcherpath As String

        currentapplicationpathEXE = ""
        currentapplicationfile = ""
        If PDFASSODone <> "true" Then
            PDFASSODone = "true"
            ' Turns the assembly's CodeBase URI into a path, changes forward slashes to
            ' backslashes and takes the last segment lowercased; for example, ".../Viewer.EXE"
            ' gives "viewer.exe".
            currentapplication = LCase(Split(Replace(New System.Uri(System.Reflection.Assembly.GetExecutingAssembly.CodeBase).AbsolutePath, "/", "\"), "\")(Split(Replace(New System.Uri(System.Reflection.Assembly.GetExecutingAssembly.CodeBase).AbsolutePath, "/", "\"), "\").Length - 1))
            ' The launcher value is looked up under the current executable's file name. If the key
            ' is missing, the chained call raises, Resume Next skips the assignment, and
            ' Launcherpath stays Nothing.
            Launcherpath = Registry.CurrentUser.OpenSubKey("Software\Selravio\Launcher", False).GetValue(LCase(Trim(currentapplication)))

            currentapplicationpathEXE = System.Reflection.Assembly.GetExecutingAssembly.Location

            If System.IO.File.Exists(currentapplicationpathEXE) = False Then
                currentapplicationpathEXE = ""
            End If

            ' The launcher path replaces the executable path only when it names an existing file.
            If Launcherpath Is Nothing = False Then
                If Launcherpath <> "" Then
                    If System.IO.File.Exists(Launcherpath) = False Then
                        Launcherpath = ""
                    End If
                End If
                If Launcherpath <> "" Then
                    currentapplicationpathEXE = Launcherpath
                End If
            End If

            If currentapplicationpathEXE <> "" Then
                ' For "D:\Tools\viewer.exe", this gives the file "viewer.exe" and the folder
                ' "D:\Tools\", with its trailing backslash kept.
                currentapplicationfile = Split(currentapplicationpathEXE, "\")(UBound(Split(currentapplicationpathEXE, "\")))
                currentapplicationpath = Left(currentapplicationpathEXE, Len(currentapplicationpathEXE) - Len(currentapplicationfile))

                ' App Paths is written only when no Path value exists yet, so an existing
                ' registration is left as it is.
                If RegRead("HKCU\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & currentapplicationfile & "\Path") = "" Then

                    regwrite_sz("HKCU\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & currentapplicationfile & "\", currentapplicationpathEXE)
                    regwrite_sz("HKCU\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & currentapplicationfile & "\Path", currentapplicationpath)
                End If

            End If

            Call set_displayname("Selravio PDF Reader", currentapplicationpathEXE)
            Call SelravioCreateCOMObject.ComLoader.MapHCR()

            ' Each key ending in a backslash sets its default value. The commands quote both the
            ' executable and "%1" so that paths containing spaces arrive as single arguments; the
            ' print verb adds "/p" before the file.
            regwrite_sz("HKCR\" & currentapplicationfile & "\", "Selravio PDF Reader")

            'app icon default
            regwrite_sz("HKCR\" & currentapplicationfile & "\DefaultIcon\", Chr(34) & currentapplicationpathEXE & Chr(34) & ",0")

            'menu      
            regwrite_sz("HKCR\" & currentapplicationfile & "\shell\", "Open")

            regwrite_sz("HKCR\" & currentapplicationfile & "\shell\open\", "Open")
            regwrite_sz("HKCR\" & currentapplicationfile & "\shell\open\command\", Chr(34) & currentapplicationpathEXE & Chr(34) & " " & Chr(34) & "%1" & Chr(34))

            regwrite_sz("HKCR\" & currentapplicationfile & "\shell\edit\", "Edit")
            regwrite_sz("HKCR\" & currentapplicationfile & "\shell\edit\command\", Chr(34) & currentapplicationpathEXE & Chr(34) & " " & Chr(34) & "%1" & Chr(34))

            regwrite_sz("HKCR\" & currentapplicationfile & "\shell\print\", "Print")
            regwrite_sz("HKCR\" & currentapplicationfile & "\shell\print\command\", Chr(34) & currentapplicationpathEXE & Chr(34) & " /p " & Chr(34) & "%1" & Chr(34))

            regwrite_sz("HKCR\Applications\" & currentapplicationfile & "\", "Selravio PDF Reader")



            'app icon default
            regwrite_sz("HKCR\Applications\" & currentapplicationfile & "\DefaultIcon\", Chr(34) & currentapplicationpathEXE & Chr(34) & ",0")

            'menu      
            regwrite_sz("HKCR\Applications\" & currentapplicationfile & "\shell\", "Open")

            regwrite_sz("HKCR\Applications\" & currentapplicationfile & "\shell\open\", "Open")
            regwrite_sz("HKCR\Applications\" & currentapplicationfile & "\shell\open\command\", Chr(34) & currentapplicationpathEXE & Chr(34) & " " & Chr(34) & "%1" & Chr(34))

            regwrite_sz("HKCR\Applications\" & currentapplicationfile & "\shell\edit\", "Edit")
            regwrite_sz("HKCR\Applications\" & currentapplicationfile & "\shell\edit\command\", Chr(34) & currentapplicationpathEXE & Chr(34) & " " & Chr(34) & "%1" & Chr(34))

            regwrite_sz("HKCR\Applications\" & currentapplicationfile & "\shell\print\", "Print")
            regwrite_sz("HKCR\Applications\" & currentapplicationfile & "\shell\print\command\", Chr(34) & currentapplicationpathEXE & Chr(34) & " /p " & Chr(34) & "%1" & Chr(34))


            Call SelravioCreateCOMObject.ComLoader.clearMapHCR()

            ' With no Content Type set, .pdf is mapped to this executable's entry and given the
            ' application/pdf type. Otherwise only an OpenWithList entry is added, so an existing
            ' default handler is kept.
            If RegRead("HKCR\.pdf\Content Type") = "" Then
                Call SelravioCreateCOMObject.ComLoader.MapHCR()

                regwrite_sz("HKCR\.pdf\Content Type", "application/pdf")
                regwrite_sz("HKCR\.pdf\", currentapplicationfile)

                Call SelravioCreateCOMObject.ComLoader.clearMapHCR()
            Else
                ' The entry is written as the value named "p", so each run overwrites that value
                ' instead of adding a new one.
                regwrite_sz("HKCR\.pdf\OpenWithList\p", currentapplicationfile)
            End If
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Writes the display name into the MUICache key under the executable's full path. This happens
    ''' at most once per process and only when both arguments are non-empty and the file exists.
    ''' </summary>
    Public Sub set_displayname(ByVal dname As String, ByVal EXEPath As String)
        On Error Resume Next
        If (dname <> "") And (EXEPath <> "") And (displaynameset = False) Then
            If System.IO.File.Exists(EXEPath) = False Then
            Else
                displaynameset = True
                Dim muiKey As RegistryKey = RegHive("HKCU\Software\Microsoft\Windows\ShellNoRoam\MUICache", , True)

                ' The value name is the full executable path and the data is the display name.
                Call muiKey.SetValue(EXEPath, dname, RegistryValueKind.String)
                muiKey.Close()
            End If
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Shows a modal error box with translated text and waits for OK.
    ''' </summary>
    Public Sub LicenseRequired()
        On Error Resume Next
        MsgBox(translate.translateit("This feature requires a license"), vbCritical + vbOKOnly, translate.translateit("License"))
        Err.Clear()
    End Sub


    ''' <summary>
    ''' Speaks PageToSpeak using the default language argument; if a Speak call is already running,
    ''' the lock makes this return at once.
    ''' </summary>
    Public Sub SpeakPage()
        On Error Resume Next
        Speak(PageToSpeak)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' AbortSpeak is polled by Speak's wait loop; setting it to True from another thread ends the
    ''' wait early.
    ''' </summary>
    Public PageToSpeak As String = ""
    Public AbortSpeak As Boolean = False

    ''' <summary>
    ''' Cached install folder; SelravioPath uses it only when it contains a backslash.
    ''' </summary>
    Private PDFPathCache As String = ""

    ''' <summary>
    ''' Full path of the running assembly; it is not cached.
    ''' </summary>
    Public ReadOnly Property AppFilePath As String
        Get
            Return Reflection.Assembly.GetExecutingAssembly().Location
        End Get
    End Property

    ''' <summary>
    ''' Returns the text after the last backslash or, when there is none, after the last forward
    ''' slash, trimmed. For example, "C:\a\b.exe" gives "b.exe". An empty argument means the running
    ''' assembly's location.
    ''' </summary>
    Public ReadOnly Property ExtractFilename(Optional ByVal FilePath As String = "") As String
        Get
            Try
                If FilePath = "" Then
                    FilePath = Reflection.Assembly.GetExecutingAssembly().Location
                End If

                If InStr(FilePath, "\") > 0 Then
                    ExtractFilename = Trim(FilePath.Substring(FilePath.LastIndexOf("\") + 1))
                    Exit Property
                End If

                If InStr(FilePath, "/") > 0 Then
                    ExtractFilename = Trim(FilePath.Substring(FilePath.LastIndexOf("/") + 1))
                    Exit Property
                End If
                ExtractFilename = Trim(FilePath)
            Catch ex As Exception
                ExtractFilename = Trim(FilePath)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Get downloads the address with WebClient and returns the raw bytes; on any exception it
    ''' returns the one-byte array {0}. Set uploads the assigned bytes to the address.
    ''' </summary>
    Public Property URL(ByVal http_Address As String) As Byte()
        Get
            Dim web As Net.WebClient
            Dim retval As Byte()
            ' Fallback result for a failed download, so callers always get an array back; a real
            ' one-byte response of zero looks the same.
            Dim ersatzantwort As Byte() = New Byte(0) {0}
            URL = ersatzantwort
            Try


                web = New Net.WebClient()
                retval = web.DownloadData(http_Address)
            Catch ex As Exception
                retval = URL
            Finally
                If web IsNot Nothing Then web.Dispose()
            End Try
            URL = retval

        End Get
        Set(ByVal value As Byte())
            Dim web As Net.WebClient
            Dim ersatzantwort As Byte() = New Byte(0) {0}
            Dim retval As Byte() = ersatzantwort
            Try

                web = New Net.WebClient()
                ' Upload errors are caught and dropped; the setter gives no sign of success or
                ' failure.
                web.UploadData(http_Address, value)
                web.Dispose()
                web = Nothing


            Catch ex As Exception
            Finally
                If web IsNot Nothing Then web.Dispose()
            End Try

        End Set
    End Property
    

    ''' <summary>
    ''' A lock string makes overlapping calls return at once. The text is spoken asynchronously,
    ''' then this thread waits in 100 ms steps until the speech ends or other code sets
    ''' AbortSpeak to True, and the lock stays held until then.
    ''' </summary>
    Public Sub Speak(ByVal Text2Speak As String, Optional ByVal Language As Integer = 409)
        Dim SpeakObj As Object = Nothing
        If Text2Speaklock <> "true" Then
            Text2Speaklock = "true"
            ' CRLF and lone CR become LF. The two passes then collapse repeated LFs: a run of four
            ' LFs becomes one, while a run of five becomes two.
            Text2Speak = Replace(Text2Speak, Chr(13) & Chr(10), Chr(10))
            Text2Speak = Replace(Text2Speak, Chr(13), Chr(10))

            Text2Speak = Replace(Text2Speak, Chr(10) & Chr(10), Chr(10))
            Text2Speak = Replace(Text2Speak, Chr(10) & Chr(10), Chr(10))
            If Text2Speak <> "" Then
                Try
                    AbortSpeak = False
                    SpeakObj = CreateObject("SAPI.spvoice")

                    With SpeakObj
                        .Volume = 100 '0 a 100
                    End With
                    SpeakObj.Speak(Text2Speak, 3)
                    ' Waits in steps until the speech finishes or AbortSpeak is set; the lock
                    ' stays "true" for the whole wait.
                    While AbortSpeak = False AndAlso SpeakObj.WaitUntilDone(100) = False
                        Thread.Sleep(100)
                    End While
                    SpeakObj = Nothing
                Catch ex As Exception
                    ' On an exception, a one-space Speak call is issued before the object is
                    ' released.
                    If SpeakObj IsNot Nothing Then SpeakObj.Speak(" ", 2)
                    SpeakObj = Nothing
                End Try
            End If
            ' Released after both normal completion and the caught-exception path, so the next
            ' Speak call can run.
            Text2Speaklock = ""
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Returns the install folder with a trailing backslash. It tries the INSTALLDIR values of six
    ''' product subkeys in order, then their PATH values, and the first non-empty value wins. A
    ''' found value is cached; an empty result is not, so it is looked up again next time.
    ''' </summary>
    Public ReadOnly Property SelravioPath As String
        Get
            On Error Resume Next
            Dim retval As String = ""

            If PDFPathCache <> "" And InStr(PDFPathCache, "\") > 0 Then
                retval = PDFPathCache
            Else
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\PDF\INSTALLDIR")
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\CSP\INSTALLDIR")
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\Crypter\INSTALLDIR")
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\PDFViewer\INSTALLDIR")
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\PDFSaver\INSTALLDIR")
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\PDFSignator\INSTALLDIR")

                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\PDF\PATH")
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\CSP\PATH")
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\Crypter\PATH")
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\PDFViewer\PATH")
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\PDFSaver\PATH")
                If retval = "" Then retval = RegRead("HKLM\Software\Selravio\PDFSignator\PATH")
            End If

            If retval <> "" Then
                If Right(retval, 1) <> "\" Then
                    retval = retval + "\"
                End If

                PDFPathCache = retval
            End If

            SelravioPath = retval

        End Get
    End Property
    ''' <summary>
    ''' Re-entry guard for Set_CurrentDirectory.
    ''' </summary>
    Private SetCurrentDirectoryLock As Boolean = False

    ''' <summary>
    ''' Sets the working directory to NewPath or, if NewPath is empty, to SelravioPath. When both
    ''' are empty, nothing changes.
    ''' </summary>
    Public Sub Set_CurrentDirectory(Optional ByVal NewPath As String = "")
        On Error Resume Next
        If SetCurrentDirectoryLock = False Then
            SetCurrentDirectoryLock = True
            Dim tmppath As String = SelravioPath

            If NewPath <> "" Then
                tmppath = NewPath
            End If
            If tmppath <> "" Then
                ' The guard is already set, so this nested call returns without doing anything.
                Set_CurrentDirectory(tmppath)
                System.IO.Directory.SetCurrentDirectory(tmppath)
            End If

            SetCurrentDirectoryLock = False
        End If
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Removes every character that is invalid in file names. For example, "a:b?.pdf" becomes
    ''' "ab.pdf". Empty input gives an empty result.
    ''' </summary>
    Public Function MakeFileName(ByVal Inputstring As String) As String
        On Error Resume Next
        Dim retval As String = Inputstring

        Dim intArr As Char() = System.IO.Path.GetInvalidFileNameChars
        If intArr.Length > 0 Then
            Dim obj As Char
            For Each obj In intArr
                Inputstring = Replace(Inputstring, obj, "")
                retval = Inputstring
            Next
        End If
        MakeFileName = retval
        Err.Clear()

    End Function

    ''' <summary>
    ''' Returns False when either the text or the pattern is empty or only spaces. An invalid
    ''' pattern raises, which is swallowed, so the result stays False. Matching ignores case unless
    ''' CaseSensitive is set.
    ''' </summary>
    Public Function RegexIsMatch(ByVal Text2beSearched As String, ByVal RegExPattern As String, Optional ByVal CaseSensitive As Boolean = False) As Boolean
        On Error Resume Next
        RegexIsMatch = False
        If (Trim(Replace(Text2beSearched, " ", "")) = "") Or (Trim(Replace(RegExPattern, " ", "")) = "") Then
        Else
            If CaseSensitive Then
                RegexIsMatch = System.Text.RegularExpressions.Regex.IsMatch(Text2beSearched, RegExPattern)
            Else
                RegexIsMatch = System.Text.RegularExpressions.Regex.IsMatch(Text2beSearched, RegExPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            End If
        End If
        Err.Clear()
    End Function

    ''' <summary>
    ''' "true" or "false" once checked; any other value (empty) means the check has not run yet.
    ''' </summary>
    Private SelravioLibsInstalledCache As String = ""

    ''' <summary>
    ''' Checks once per process whether the editing library in the common folder can be loaded and
    ''' reports info greater than zero, then caches the answer as text.
    ''' </summary>
    Public ReadOnly Property SelravioLibsInstalled() As Boolean
        Get
            Err.Clear()
            Dim retval As Boolean = False
            If SelravioLibsInstalledCache = "true" Or SelravioLibsInstalledCache = "false" Then
                If SelravioLibsInstalledCache = "true" Then
                    retval = True
                Else
                    retval = False
                End If
            Else
                Dim tmpobj As Object
                ' The loader is called with its last argument set to False; whatever it returns,
                ' the result is judged only by info being greater than zero.
                tmpobj = SelravioCreateCOMObject.ComLoader.COMObject("aloahapdf.edit", get_commondir() & "aloahapdf.dll", "edit", False)

                If Err.Number = 0 Then
                    If tmpobj.info > 0 Then
                        If Err.Number = 0 Then
                            retval = True
                            SelravioLibsInstalledCache = "true"
                        Else
                            SelravioLibsInstalledCache = "false"
                        End If
                    Else
                        SelravioLibsInstalledCache = "false"
                    End If
                Else
                    SelravioLibsInstalledCache = "false"
                End If
                tmpobj = Nothing
                Err.Clear()
            End If


            Err.Clear()
            Return retval
        End Get
    End Property

End Module
