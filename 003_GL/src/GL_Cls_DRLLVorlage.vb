' Keeps two text settings per template, a directory (UVERZ) and a name (NAME), in one GLEINSTELL
' row whose DATEN column holds them as "UVERZ=...¿NAME=...¿". Lesen must run before Speichern.
' Lesen fetches the row for firm 0, a fixed IDENT, the upper-cased template name and the current
' user, then parses DATEN into the properties. If no row exists, Lesen builds an empty one
' instead. Speichern writes the properties back into that same row. Both methods report exceptions
' through Fehlermeldung and return False.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class clsGLPGM_DRLLVorlage
    ''' <summary>
    ''' Set by Lesen and reused by Speichern; while it is Nothing, Speichern refuses to run.
    ''' </summary>
    Dim dtGLEINSTELL As DataTable = Nothing
    Dim drGLEINSTELL As DataRow = Nothing
    Private m_UVERZ As String = ""
    Public Property UVERZ() As String
        Get
            Return m_UVERZ
        End Get
        Set(ByVal value As String)
            m_UVERZ = value
        End Set
    End Property
    Private m_NAME As String = ""
    Public Property NAME() As String
        Get
            Return m_NAME
        End Get
        Set(ByVal value As String)
            m_NAME = value
        End Set
    End Property
    '''<summary>
    '''Konstruktor 
    ''' </summary>
    Public Sub New()
        Try
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub '   New
    '''<summary>
    '''LLXXXXXXXXX drllversand  daten=UVERZ=C:\GlobalLink_WindowsSystem\Listlabels\¿NAME=TEST.LL¿
    ''' </summary>
    Function Lesen(ByVal ue_Vorlage As String) As Boolean
        Try
            ' With an empty database connection string the method reports success at once. The
            ' properties and the row are left untouched, so a later Speichern still shows the
            ' "load first" message if nothing was loaded before.
            If iBSStr(iBSVariable.GLDLLVar.cnnStrgDBIBS) = "" Then Return True

            ' Cleared first, so a missing row or a missing key leaves both properties empty
            ' instead of keeping values from an earlier call.
            UVERZ = ""
            NAME = ""

            ' The template name is upper-cased, so "test" and "TEST" find the same row. A Nothing
            ' argument makes ToUpper throw, which ends in the Catch and returns False.
            drGLEINSTELL = DBZugriff.GetGLEINSTELL_1ROW(0, "LLVORLAGE", ue_Vorlage.ToUpper, iBSVariable.GLDLLVar.Benutzer)
            If drGLEINSTELL Is Nothing = False Then
                ' Both values are cut out of the DATEN text by LX_Wert by key, and trailing blanks
                ' are removed.
                UVERZ = LX_Wert(iBSStr(drGLEINSTELL.Item("DATEN")), "UVERZ", "").TrimEnd
                NAME = LX_Wert(iBSStr(drGLEINSTELL.Item("DATEN")), "NAME", "").TrimEnd
            Else
                ' No stored row, so a fresh row is built from the table schema with the same key
                ' fields as the lookup. This lets Speichern fill DATEN and pass it on afterwards.
                dtGLEINSTELL = DBZugriff.GET_GLEINSTELL_TabellenSchema
                drGLEINSTELL = dtGLEINSTELL.NewRow
                drGLEINSTELL.Item("FIRMA") = 0
                drGLEINSTELL.Item("IDENT") = "LLVORLAGE"
                drGLEINSTELL.Item("PROGRAMM") = ue_Vorlage.ToUpper
                drGLEINSTELL.Item("BENUTZER") = iBSVariable.GLDLLVar.Benutzer
                dtGLEINSTELL.Rows.Add(drGLEINSTELL)
            End If '   If drGLEINSTELL Is Nothing = False Then 

            Return True
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function '   Function Lesen()
    '''<summary>
    '''LLXXXXXXXXX drllversand  daten=UVERZ=C:\GlobalLink_WindowsSystem\Listlabels\¿NAME=TEST.LL¿
    ''' </summary>
    Function Speichern() As Boolean
        Dim text As String = ""
        Try
            ' This guard makes Lesen a precondition, because only Lesen assigns the row.
            If drGLEINSTELL Is Nothing = True Then
                MessageBox.Show("Speichern nur nach erfolgtem Laden möglich !", Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            '------------------------------------
            text += "UVERZ=" & m_UVERZ & "¿"
            ' Each entry ends with the ¿ separator that Lesen parses. For example, UVERZ "D" and
            ' NAME "A.LL" give "UVERZ=D¿NAME=A.LL¿".
            text += "NAME=" & m_NAME & "¿"
            ' DATEN is replaced as a whole, so any other keys it held before are dropped.
            drGLEINSTELL.Item("DATEN") = text
            Call DBZugriff.UPDATE_GLEINSTELL_1ROW(drGLEINSTELL)

            Return True
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function '   Function Speichern() As Boolean
End Class   '  Public Class clsGLPGM_DRLLVorlage
''' <summary>
''' Same as clsGLPGM_DRLLVorlage, but it stores rows under IDENT "XLSVORLAGE" and has no early
''' return for an empty connection string.
''' </summary>
Public Class clsGLPGM_DRXLSVorlage
    Dim dtGLEINSTELL As DataTable = Nothing
    Dim drGLEINSTELL As DataRow = Nothing
    Private m_UVERZ As String = ""
    Public Property UVERZ() As String
        Get
            Return m_UVERZ
        End Get
        Set(ByVal value As String)
            m_UVERZ = value
        End Set
    End Property
    Private m_NAME As String = ""
    Public Property NAME() As String
        Get
            Return m_NAME
        End Get
        Set(ByVal value As String)
            m_NAME = value
        End Set
    End Property
    '''<summary>
    '''Konstruktor 
    ''' </summary>
    Public Sub New()
        Try
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub '   New
    '''<summary>
    '''LLXXXXXXXXX drllversand  daten=UVERZ=C:\GlobalLink_WindowsSystem\Listlabels\¿NAME=TEST.LL¿
    ''' </summary>
    Function Lesen(ByVal ue_Vorlage As String) As Boolean
        Try
            UVERZ = ""
            NAME = ""

            ' Same lookup key as the LL class except for the IDENT, so an LL template and an XLS
            ' template with the same name get separate rows.
            drGLEINSTELL = DBZugriff.GetGLEINSTELL_1ROW(0, "XLSVORLAGE", ue_Vorlage.ToUpper, iBSVariable.GLDLLVar.Benutzer)
            If drGLEINSTELL Is Nothing = False Then
                UVERZ = LX_Wert(iBSStr(drGLEINSTELL.Item("DATEN")), "UVERZ", "").TrimEnd
                NAME = LX_Wert(iBSStr(drGLEINSTELL.Item("DATEN")), "NAME", "").TrimEnd
            Else
                dtGLEINSTELL = DBZugriff.GET_GLEINSTELL_TabellenSchema
                drGLEINSTELL = dtGLEINSTELL.NewRow
                drGLEINSTELL.Item("FIRMA") = 0
                drGLEINSTELL.Item("IDENT") = "XLSVORLAGE"
                drGLEINSTELL.Item("PROGRAMM") = ue_Vorlage.ToUpper
                drGLEINSTELL.Item("BENUTZER") = iBSVariable.GLDLLVar.Benutzer
                dtGLEINSTELL.Rows.Add(drGLEINSTELL)
            End If '   If drGLEINSTELL Is Nothing = False Then 

            Return True
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function '   Function Lesen() 
    '''<summary>
    '''LLXXXXXXXXX drllversand  daten=UVERZ=C:\GlobalLink_WindowsSystem\Listlabels\¿NAME=TEST.LL¿
    ''' </summary>
    Function Speichern() As Boolean
        Dim text As String = ""
        Try
            ' As in the LL class, Lesen must have assigned the row first, or nothing is saved.
            If drGLEINSTELL Is Nothing = True Then
                MessageBox.Show("Speichern nur nach erfolgtem Laden möglich !", Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            '------------------------------------
            text += "UVERZ=" & m_UVERZ & "¿"
            text += "NAME=" & m_NAME & "¿"
            drGLEINSTELL.Item("DATEN") = text
            Call DBZugriff.UPDATE_GLEINSTELL_1ROW(drGLEINSTELL)

            Return True
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function '   Function Speichern() As Boolean
End Class '   Public Class clsGLPGM_DRXLSVorlage
