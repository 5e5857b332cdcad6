Imports System.IO

''' <summary>
''' Finds the files whose names match a pattern ("*.*", "*.pdf", a plain name) in a folder and,
''' when asked, in all its subfolders. Each Search adds its hits to Matches.
''' </summary>
Public Class FileSearcher

    Private mMuster As String
    Private mMatches As New List(Of FileInfo)

    Public Sub New(ByVal muster As String)
        mMuster = muster
    End Sub

    Public ReadOnly Property Matches() As List(Of FileInfo)
        Get
            Return mMatches
        End Get
    End Property

    Public Sub Search(ByVal verzeichnis As String, ByVal rekursiv As Boolean)
        Dim dir As New DirectoryInfo(verzeichnis)
        If Not dir.Exists Then Exit Sub
        mMatches.AddRange(dir.GetFiles(mMuster, If(rekursiv, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)))
    End Sub

End Class
