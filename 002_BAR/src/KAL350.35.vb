' Loads and saves per-user settings for this form in the KAVOR table, keyed by program name and
' user. Each record's DRVOR column holds a keyed text: single items are read from it with
' GetItemID and written into it with PutItemID. L_SETZE_MT stores the current text box values in
' the form's own record and mirrors them on the labels. L_HOLE_VT reads a second record, keyed by
' the form name plus "VT", into the table dtVT and shows on B_VT how many of its rows are marked
' "T" in the DRU column. Both methods reuse daKAVOR and dtKAVOR, so each call replaces whatever
' the other loaded.
Imports System.Data.Odbc
Imports GL
Imports Microsoft.VisualBasic.FileIO
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Arbeitsschritte"
    ''' <summary>
    ''' Requires an existing KAVOR row for this form and user. With none, Rows(0) throws, the
    ''' handler passes the exception to Fehlermeldung, and nothing is saved or shown on the labels.
    ''' </summary>
    Private Sub L_SETZE_MT()
        Dim cmd As OdbcCommand = New OdbcCommand
        Dim I As Integer
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR " & _
                              "WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' Die Befehle für den SQL-Datenadapter festlegen
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            ' The command builder derives insert, update and delete commands from the select set
            ' above, so daKAVOR.Update below can write the changed row back. True makes those
            ' commands use column names as parameter names.
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim Daten As String = ""
            Daten = dtKAVOR.Rows(0).Item("DRVOR")
            Dim dr As DataRow = dtKAVOR.Rows(0)

            ' Each text box value goes into Daten under its label's key, and Daten is then written
            ' back as DRVOR, so the values are there for the next load.
            PutItemID(Daten, "LB_Belegnummer", tst_Belegnummer.Text)
            PutItemID(Daten, "LB_Ausführung", tst_Ausführung.Text)
            PutItemID(Daten, "LB_UnserZeichen", tst_UnserZeichen.Text)
            PutItemID(Daten, "LB_Überschrift", tst_Überschrift.Text)
            PutItemID(Daten, "LB_Kommentar", tst_Kommentar.Text)

            LB_Belegnummer.Text = tst_Belegnummer.Text
            LB_Ausführung.Text = tst_Ausführung.Text
            LB_UnserZeichen.Text = tst_UnserZeichen.Text
            LB_Überschrift.Text = tst_Überschrift.Text
            LB_Kommentar.Text = tst_Kommentar.Text


            ' PROGRAMM and BENUTZER are set to the same values the row was selected by.
            dr.Item("DRVOR") = Daten
            dr.Item("PROGRAMM") = Name
            dr.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim F As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' Finally also runs after the Exit Sub in the handler, so the command is disposed on
            ' every path.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets SB_VT to 1 before loading, so if the query throws, the handler exits with that value
    ''' and B_VT keeps its previous text.
    ''' </summary>
    Private Sub L_HOLE_VT()
        DollarStatus = 0
        SB_VT.Value = 1
        dtVT.Clear()
        dtVT.Columns.Clear()
        dtVT.Columns.Add("BEZ", GetType(String))
        dtVT.Columns.Add("DRA", GetType(String))
        dtVT.Columns.Add("NDB", GetType(String))
        dtVT.Columns.Add("DRU", GetType(String))
        Dim cmd As OdbcCommand = New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR " & _
                              "WHERE PROGRAMM = ? and BENUTZER = ?"
            ' The "VT" suffix keeps this list in its own KAVOR record, apart from the one
            ' L_SETZE_MT writes for the form name alone.
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name & "VT"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' With no saved record, a single default row takes the text of DD_DRU and is marked T.
            ' The button text is set here because Exit Sub skips the assignment at the end.
            If dtKAVOR.Rows.Count = 0 Then
                dtVT.Rows.Add("", DD_DRU.Text, "", "T")
                B_VT.Text = "Verteiler" & " " & "[" & "0" & "]"
                Exit Sub
            End If
            'Kopieren
            Dim Daten As String = dtKAVOR.Rows(0).Item("DRVOR")

            ' Keys VT01 to VT10 give exactly ten rows in order, each reading the name plus its
            ' _DRA, _NDB and _DRU items, with every GetItemID result passed through iBSStr.
            dtVT.Rows.Add(iBSStr(GetItemID(Daten, "VT01")), iBSStr(GetItemID(Daten, "VT01_DRA")), iBSStr(GetItemID(Daten, "VT01_NDB")), iBSStr(GetItemID(Daten, "VT01_DRU")))
            dtVT.Rows.Add(iBSStr(GetItemID(Daten, "VT02")), iBSStr(GetItemID(Daten, "VT02_DRA")), iBSStr(GetItemID(Daten, "VT02_NDB")), iBSStr(GetItemID(Daten, "VT02_DRU")))
            dtVT.Rows.Add(iBSStr(GetItemID(Daten, "VT03")), iBSStr(GetItemID(Daten, "VT03_DRA")), iBSStr(GetItemID(Daten, "VT03_NDB")), iBSStr(GetItemID(Daten, "VT03_DRU")))
            dtVT.Rows.Add(iBSStr(GetItemID(Daten, "VT04")), iBSStr(GetItemID(Daten, "VT04_DRA")), iBSStr(GetItemID(Daten, "VT04_NDB")), iBSStr(GetItemID(Daten, "VT04_DRU")))
            dtVT.Rows.Add(iBSStr(GetItemID(Daten, "VT05")), iBSStr(GetItemID(Daten, "VT05_DRA")), iBSStr(GetItemID(Daten, "VT05_NDB")), iBSStr(GetItemID(Daten, "VT05_DRU")))
            dtVT.Rows.Add(iBSStr(GetItemID(Daten, "VT06")), iBSStr(GetItemID(Daten, "VT06_DRA")), iBSStr(GetItemID(Daten, "VT06_NDB")), iBSStr(GetItemID(Daten, "VT06_DRU")))
            dtVT.Rows.Add(iBSStr(GetItemID(Daten, "VT07")), iBSStr(GetItemID(Daten, "VT07_DRA")), iBSStr(GetItemID(Daten, "VT07_NDB")), iBSStr(GetItemID(Daten, "VT07_DRU")))
            dtVT.Rows.Add(iBSStr(GetItemID(Daten, "VT08")), iBSStr(GetItemID(Daten, "VT08_DRA")), iBSStr(GetItemID(Daten, "VT08_NDB")), iBSStr(GetItemID(Daten, "VT08_DRU")))
            dtVT.Rows.Add(iBSStr(GetItemID(Daten, "VT09")), iBSStr(GetItemID(Daten, "VT09_DRA")), iBSStr(GetItemID(Daten, "VT09_NDB")), iBSStr(GetItemID(Daten, "VT09_DRU")))
            dtVT.Rows.Add(iBSStr(GetItemID(Daten, "VT10")), iBSStr(GetItemID(Daten, "VT10_DRA")), iBSStr(GetItemID(Daten, "VT10_NDB")), iBSStr(GetItemID(Daten, "VT10_DRU")))
            'Geklickt bisher?
            Dim I As Integer = 0
            ' Counts rows whose DRU is exactly "T"; if there are none, the saved list is discarded
            ' and replaced by the same default row as when no record exists.
            For Each dr As DataRow In dtVT.Rows
                If dr.Item("DRU") = "T" Then
                    I = I + 1
                End If
            Next
            If I = 0 Then
                dtVT.Clear()
                dtVT.Columns.Clear()
                dtVT.Columns.Add("BEZ", GetType(String))
                dtVT.Columns.Add("DRA", GetType(String))
                dtVT.Columns.Add("NDB", GetType(String))
                dtVT.Columns.Add("DRU", GetType(String))
                dtVT.Rows.Add("", DD_DRU.Text, "", "T")
                B_VT.Text = "Verteiler" & " " & "[" & "0" & "]"
                Exit Sub
            End If

            ' Counts the rows whose trimmed DRU is "T". For example, with T in rows one, three and
            ' four, SB_VT ends at 3 and B_VT reads "Verteiler [3]". Indexes 0 to 9 rely on the ten
            ' rows added above.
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
            ' If none counts, SB_VT goes back to 1 and an eleventh empty row marked T is appended.
            If SB_VT.Value = 0 Then
                SB_VT.Value = 1
                dtVT.Rows.Add("", "", "", "T")
            End If
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim F As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
        ' Reached only when the loaded list is kept, since every other path leaves through Exit
        ' Sub.
        B_VT.Text = "Verteiler" & " " & "[" & SB_VT.Value & "]"
    End Sub

#End Region

End Class
