Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

Namespace Global.SelravioCreateCOMObject

    ''' <summary>
    ''' Creates the engines' objects. There is no COM registry here: an object is a class whose
    ''' ProgId attribute or full name fits, found beside the program (CreateObject) or in the
    ''' given assembly file.
    ''' </summary>
    Public Class ComLoader

        ''' <summary>Folder for the component files, ending in a separator.</summary>
        Public Shared ReadOnly Property SelravioTemp() As String
            Get
                Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "Selravio")).FullName & Path.DirectorySeparatorChar
            End Get
        End Property

        ''' <summary>By ProgId first, then from the file. Nothing when neither works.</summary>
        Public Shared Function COMObject(ByVal ProgId As String, ByVal DllPath As String, ByVal ClassName As String, ByVal DoRegister As Boolean) As Object
            Try
                Return CreateObject(ProgId)
            Catch
                If DoRegister Then DllRegister(DllPath)
                Return ForcedFileObject(ProgId, DllPath, ClassName)
            End Try
        End Function

        ''' <summary>Makes the class from the assembly file, by ProgId or by ClassName.</summary>
        Public Shared Function ForcedFileObject(ByVal ProgId As String, ByVal DllPath As String, ByVal ClassName As String) As Object
            Try
                For Each t As Type In Assembly.LoadFrom(DllPath).GetTypes()
                    Dim p = CType(Attribute.GetCustomAttribute(t, GetType(ProgIdAttribute)), ProgIdAttribute)
                    If t.IsClass AndAlso ((p IsNot Nothing AndAlso String.Equals(p.Value, ProgId, StringComparison.OrdinalIgnoreCase)) OrElse t.Name = ClassName) Then Return Activator.CreateInstance(t)
                Next
            Catch
            End Try
            Return Nothing
        End Function

        ''' <summary>True when the file is an assembly that can be loaded.</summary>
        Public Shared Function DllRegister(ByVal DllPath As String) As Boolean
            Try
                Return Assembly.LoadFrom(DllPath) IsNot Nothing
            Catch
                Return False
            End Try
        End Function

        ''' <summary>The registry here lets the user write HKCR, so it needs no mapping.</summary>
        Public Shared Sub MapHCR()
        End Sub

        Public Shared Sub clearMapHCR()
        End Sub

    End Class

End Namespace
