' Loads the PDF at DocPath as a separate document, runs the removal calls for scripts, usage
' rights, XFA entries, metadata, outlines and embedded files, writes FileInfos as document
' information, and saves back over the same path. The previously selected document ID is saved
' first and reselected at the end, and the loaded document is then removed.
Imports System.Web.HttpContext
Imports System.IO

Partial Public Class pdf

    Private Sub CleanDocument(ByVal DocPath As String, ByVal FileInfos() As String)
        On Error Resume Next
        '============================================================================================================
        ' Deletes any bookmark entirely and sets the document information.
        ' DocPath = Path of the document to Clean.
        Dim i As Integer
        Dim j, x, c As Object
        Dim ID As Integer = 0
        Dim OriginalDocumentNo As Integer = 0
        Dim EvalDocNo As Integer = 0
        Dim ID_3 As Integer = 0
        Dim ID_2 As Integer = 0
        If DocPath = "" Then Exit Sub ' check for parameters
        If System.IO.File.Exists(DocPath) = False Then Exit Sub ' The file doesn't exist
        If Err.Number <> 0 Then Exit Sub
        ID = QP.SelectedDocument 'store current information, so we won't interrupt user's work
        OriginalDocumentNo = QP.LoadFromFile(DocPath, "")
        ' A zero result from loading ends the routine before anything is changed or saved.
        If OriginalDocumentNo = 0 Then Exit Sub
        QP.RemoveGlobalJavaScript()
        QP.RemoveUsageRights()
        QP.RemoveXFAEntries()
        '=============================================================================
        QP.SetDocumentMetadata("")
        '=============================================================================
        If QP.OutlineCount > 0 Then
            ID_3 = 0
            ID_3 = QP.GetFirstOutline
            ID_2 = ID_3
            If ID_2 <> 0 Then
                ' Counts down so each removal leaves the lower indexes unchanged; with 3 outlines,
                ' the IDs at 3, 2 and 1 are taken in that order.
                For x = QP.OutlineCount To 1 Step -1
                    EvalDocNo = 0
                    EvalDocNo = QP.GetOutlineID(x)
                    If EvalDocNo <> 0 Then
                        QP.RemoveOutline(EvalDocNo)
                    End If
                Next
                ID_3 = 0
                ID_3 = QP.GetFirstOutline
                ID_2 = ID_3
                ' Walks the chain from the first outline, fetching the next ID before removing the
                ' current one, and stops when the next ID is 0.
                For c = 1 To QP.OutlineCount
                    EvalDocNo = QP.GetNextOutline(ID_2)
                    QP.RemoveOutline(ID_2)
                    ID_2 = EvalDocNo
                    If ID_2 = 0 Then Exit For
                Next
            End If
        End If
        Err.Clear()
        If FileInfos.Length > 0 Then
            ' If FileInfos is Nothing, Length raises an error and Resume Next enters this block,
            ' so this check skips the loop.
            If Err.Number = 0 Then
                For i = 0 To UBound(FileInfos)
                    QP.SetInformation(i, FileInfos(i))
                    ' Entry 0 is written as given; a later entry that is blank or contains either
                    ' name (case-insensitive) is replaced by a fixed name and written again.
                    If i > 0 Then
                        If Trim(FileInfos(i)) = "" Or InStr(LCase(FileInfos(i)), "quick pdf") > 0 Or InStr(LCase(FileInfos(i)), "debenu") > 0 Then
                            FileInfos(i) = "Selravio PDF Suite"
                            QP.SetInformation(i, FileInfos(i))
                        End If
                    End If
                Next
            End If
        End If
        '=============================================================================
        If QP.EmbeddedFileCount <> 0 Then
            For j = QP.EmbeddedFileCount To 0 Step -1
                QP.RemoveEmbeddedFile(j)
            Next
        End If
        WriteEvalString()
        '=============================================================================
        QP.SetPageMode(0)
        QP.CompressContent()
        QP.SaveToFile(DocPath)
        'restore work information
        If ID <> 0 Then QP.SelectDocument(ID)
        ' Comes after the save and the reselect, so the caller's selection is restored before the
        ' loaded copy is dropped.
        If OriginalDocumentNo <> 0 Then QP.RemoveDocument(OriginalDocumentNo)
        Err.Clear()
    End Sub

End Class
