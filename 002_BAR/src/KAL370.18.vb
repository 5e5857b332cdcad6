' Loads the current user's saved settings for program key "KAL370VT" from table KAVOR into the
' four-column table dtVT, sets SB_VT to the number of rows whose DRU is "T", and shows that number
' on B_VT. When there is no saved row, or no entry is marked "T", it uses a single default row
' with DD_DRU.Text as DRA. Every call rebuilds dtVT from scratch, so it can be called again to
' reload.
Option Explicit On
Imports System.Data.Odbc
Imports GL
Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' SB_VT starts at 1, and both early exits below leave it at 1 while B_VT still shows 0.
    ''' </summary>
    Private Sub L_HOLE_VT()
        DollarStatus = 0
        SB_VT.Value = 1
        dtVT.Clear()
        ' The columns are dropped and re-added, so dtVT always ends up with exactly BEZ, DRA, NDB
        ' and DRU, whatever schema it had before.
        dtVT.Columns.Clear()
        dtVT.Columns.Add("BEZ", GetType(String))
        dtVT.Columns.Add("DRA", GetType(String))
        dtVT.Columns.Add("NDB", GetType(String))
        dtVT.Columns.Add("DRU", GetType(String))
        Dim OdbcComm As New OdbcCommand
        With OdbcComm
            .Parameters.Clear()
            ' The Using block disposes the command on every exit path, including the Exit Sub
            ' statements and the Catch block.
            Using OdbcComm
                Try
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KAL370VT"
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                    .CommandType = CommandType.Text
                    ' The command is stored on daKAVOR, so the adapter keeps a reference to a
                    ' command that is disposed when this method ends.
                    daKAVOR.SelectCommand = OdbcComm
                    dtKAVOR.Clear()
                    daKAVOR.Fill(dtKAVOR)
                    ' If no row is saved, one default row is added and the method returns. It
                    ' skips the final label update, so the text is set here.
                    If dtKAVOR.Rows.Count = 0 Then
                        dtVT.Rows.Add("", DD_DRU.Text, "", "T")
                        B_VT.Text = "Verteiler [0]"
                        Exit Sub
                    End If
                    ' Only the first returned row is read. Its DRVOR value is passed to GetItemID
                    ' with keys VT01 to VT10 and the suffixes _DRA, _NDB and _DRU, which gives
                    ' exactly ten rows in BEZ, DRA, NDB, DRU order.
                    Dim DRVOR As String = dtKAVOR.Rows(0)("DRVOR")
                    dtVT.Rows.Add(iBSStr(GetItemID(DRVOR, "VT01")), iBSStr(GetItemID(DRVOR, "VT01_DRA")), iBSStr(GetItemID(DRVOR, "VT01_NDB")), iBSStr(GetItemID(DRVOR, "VT01_DRU")))
                    dtVT.Rows.Add(iBSStr(GetItemID(DRVOR, "VT02")), iBSStr(GetItemID(DRVOR, "VT02_DRA")), iBSStr(GetItemID(DRVOR, "VT02_NDB")), iBSStr(GetItemID(DRVOR, "VT02_DRU")))
                    dtVT.Rows.Add(iBSStr(GetItemID(DRVOR, "VT03")), iBSStr(GetItemID(DRVOR, "VT03_DRA")), iBSStr(GetItemID(DRVOR, "VT03_NDB")), iBSStr(GetItemID(DRVOR, "VT03_DRU")))
                    dtVT.Rows.Add(iBSStr(GetItemID(DRVOR, "VT04")), iBSStr(GetItemID(DRVOR, "VT04_DRA")), iBSStr(GetItemID(DRVOR, "VT04_NDB")), iBSStr(GetItemID(DRVOR, "VT04_DRU")))
                    dtVT.Rows.Add(iBSStr(GetItemID(DRVOR, "VT05")), iBSStr(GetItemID(DRVOR, "VT05_DRA")), iBSStr(GetItemID(DRVOR, "VT05_NDB")), iBSStr(GetItemID(DRVOR, "VT05_DRU")))
                    dtVT.Rows.Add(iBSStr(GetItemID(DRVOR, "VT06")), iBSStr(GetItemID(DRVOR, "VT06_DRA")), iBSStr(GetItemID(DRVOR, "VT06_NDB")), iBSStr(GetItemID(DRVOR, "VT06_DRU")))
                    dtVT.Rows.Add(iBSStr(GetItemID(DRVOR, "VT07")), iBSStr(GetItemID(DRVOR, "VT07_DRA")), iBSStr(GetItemID(DRVOR, "VT07_NDB")), iBSStr(GetItemID(DRVOR, "VT07_DRU")))
                    dtVT.Rows.Add(iBSStr(GetItemID(DRVOR, "VT08")), iBSStr(GetItemID(DRVOR, "VT08_DRA")), iBSStr(GetItemID(DRVOR, "VT08_NDB")), iBSStr(GetItemID(DRVOR, "VT08_DRU")))
                    dtVT.Rows.Add(iBSStr(GetItemID(DRVOR, "VT09")), iBSStr(GetItemID(DRVOR, "VT09_DRA")), iBSStr(GetItemID(DRVOR, "VT09_NDB")), iBSStr(GetItemID(DRVOR, "VT09_DRU")))
                    dtVT.Rows.Add(iBSStr(GetItemID(DRVOR, "VT10")), iBSStr(GetItemID(DRVOR, "VT10_DRA")), iBSStr(GetItemID(DRVOR, "VT10_NDB")), iBSStr(GetItemID(DRVOR, "VT10_DRU")))

                    Dim i As Integer = 0
                    For Each r As DataRow In dtVT.Rows
                        ' The value is trimmed before the compare, so "T " also counts as marked.
                        If iBSStr(r.Item("DRU")).Trim = "T" Then
                            i += 1
                        End If
                    Next
                    ' If none of the ten rows is marked, they are all discarded and the same
                    ' default used for a missing record takes their place.
                    If i = 0 Then
                        dtVT.Clear()
                        dtVT.Columns.Clear()
                        dtVT.Columns.Add("BEZ", GetType(String))
                        dtVT.Columns.Add("DRA", GetType(String))
                        dtVT.Columns.Add("NDB", GetType(String))
                        dtVT.Columns.Add("DRU", GetType(String))
                        dtVT.Rows.Add("", DD_DRU.Text, "", "T")
                        B_VT.Text = "Verteiler [0]"
                        Exit Sub
                    End If

                    ' SB_VT is set to the count of marked rows among rows 0 to 9. For example, if
                    ' only VT01_DRU and VT04_DRU are "T", SB_VT becomes 2 and the button reads
                    ' "Verteiler [2]".
                    SB_VT.Value = 0
                    If iBSStr(dtVT.Rows(0).Item("DRU")).Trim = "T" Then SB_VT.Value = SB_VT.Value + 1
                    If iBSStr(dtVT.Rows(1).Item("DRU")).Trim = "T" Then SB_VT.Value = SB_VT.Value + 1
                    If iBSStr(dtVT.Rows(2).Item("DRU")).Trim = "T" Then SB_VT.Value = SB_VT.Value + 1
                    If iBSStr(dtVT.Rows(3).Item("DRU")).Trim = "T" Then SB_VT.Value = SB_VT.Value + 1
                    If iBSStr(dtVT.Rows(4).Item("DRU")).Trim = "T" Then SB_VT.Value = SB_VT.Value + 1
                    If iBSStr(dtVT.Rows(5).Item("DRU")).Trim = "T" Then SB_VT.Value = SB_VT.Value + 1
                    If iBSStr(dtVT.Rows(6).Item("DRU")).Trim = "T" Then SB_VT.Value = SB_VT.Value + 1
                    If iBSStr(dtVT.Rows(7).Item("DRU")).Trim = "T" Then SB_VT.Value = SB_VT.Value + 1
                    If iBSStr(dtVT.Rows(8).Item("DRU")).Trim = "T" Then SB_VT.Value = SB_VT.Value + 1
                    If iBSStr(dtVT.Rows(9).Item("DRU")).Trim = "T" Then SB_VT.Value = SB_VT.Value + 1
                    If SB_VT.Value = 0 Then
                        SB_VT.Value = 1
                        dtVT.Rows.Add("", "", "", "T")
                    End If

                Catch ex As Exception
                    ' On any error a Fehlermeldung is built from the stack trace and the
                    ' exception, and the method returns without updating B_VT, so dtVT may be only
                    ' partly filled.
                    Dim st As New StackTrace
                    Dim Fehler As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                End Try
            End Using
        End With
        ' This line is reached only on the normal path, after SB_VT holds the count of marked
        ' rows.
        B_VT.Text = "Verteiler [" & Me.SB_VT.Value & "]"
    End Sub

End Class
